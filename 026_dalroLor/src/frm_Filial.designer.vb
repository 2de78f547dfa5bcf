Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial))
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
        Me.btn_ReceitaCrea = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_DadosAdicionais = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_InscricaoSubstitutoTributario = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutorizaçãoDownloadXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalDeRetiradaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Adiantamento_Rec = New System.Windows.Forms.Label()
        Me.btn_Historico_Adiantamento_Rec = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Historico_Adiantamento_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Desconto_Rec = New System.Windows.Forms.Label()
        Me.btn_Historico_Desconto_Rec = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_Historico_Desconto_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Juros_Rec = New System.Windows.Forms.Label()
        Me.btn_Historico_Juros_Rec = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_Historico_Juros_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Recebimentos = New System.Windows.Forms.Label()
        Me.btn_Historico_Recebimentos = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Historico_Recebimentos = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Caixa_Recebimentos = New System.Windows.Forms.Label()
        Me.btn_Conta_Caixa_Recebimentos = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Conta_Caixa_Recebimentos = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_RecebimentoAVista = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_RecebimentoAVista = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_RecebimentoAVista = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Variacao_Rec = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Variacao_Rec = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Variacao_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Descontos_Rec = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Descontos_Rec = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Descontos_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Juros_Rec = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Juros_Rec = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Juros_Rec = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Multa_Pag = New System.Windows.Forms.Label()
        Me.btn_Historico_Multa_Pag = New System.Windows.Forms.Button()
        Me.lab_Historico_Multa_Pag = New System.Windows.Forms.Label()
        Me.txt_Historico_Multa_Pag = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Adiantamento_Pagar = New System.Windows.Forms.Label()
        Me.btn_Historico_Adiantamento_Pagar = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_Historico_Adiantamento_Pagar = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_PagamentosAVista = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_PagamentosAVista = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_PagamentosAVista = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Pagamentos = New System.Windows.Forms.Label()
        Me.btn_Historico_Pagamentos = New System.Windows.Forms.Button()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_Historico_Pagamentos = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Desconto_Pag = New System.Windows.Forms.Label()
        Me.btn_Historico_Desconto_Pag = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_Historico_Desconto_Pag = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Juros_Pag = New System.Windows.Forms.Label()
        Me.btn_Historico_Juros_Pag = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Historico_Juros_Pag = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Variacao_Pag = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Variacao_Pag = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Variacao_Pag = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Descontos_Pag = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Descontos_Pag = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Descontos_Pag = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Juros_Pag = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Juros_Pag = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Juros_Pag = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Segue_NrNF = New System.Windows.Forms.ComboBox()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.btn_Cme_Ord_Compra = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_Cme_Imp_Ord_Compra = New System.Windows.Forms.Label()
        Me.txt_Cme_Imp_Ord_Compra = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Layout_Danfe = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Nr_Casas_Decimais_Quantidades = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario = New System.Windows.Forms.ComboBox()
        Me.lbl_Historico_Devolucao = New System.Windows.Forms.Label()
        Me.btn_Historico_Devolucao = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Historico_Devolucao = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Devolucao = New System.Windows.Forms.Label()
        Me.btn_Testar_URL_WS = New System.Windows.Forms.Button()
        Me.txt_Empresa_Mivorio = New System.Windows.Forms.TextBox()
        Me.btn_Conta_Corrente_Devolucao = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Devolucao = New System.Windows.Forms.TextBox()
        Me.cmb_Ativa = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Usar_Plano_Padrao_Integracao_Contabil = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Regima_Apuracao_Custos = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmb_Forma_Faturamento_OS = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Data_Hora_NF = New System.Windows.Forms.ComboBox()
        Me.txt_NrRenasem = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmb_Recepcao_NFSe = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Nome_Venda_Produto_EmissaoNF = New System.Windows.Forms.ComboBox()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.lab_URLWebService = New System.Windows.Forms.Label()
        Me.txt_URLWebService = New System.Windows.Forms.TextBox()
        Me.lab_Integra_WebService = New System.Windows.Forms.Label()
        Me.cmb_Integra_WebService = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_ST_Base = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_AtualizaFicha_Tecnica = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Filial_Mivorio = New System.Windows.Forms.TextBox()
        Me.txt_Contador = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.btn_Contador = New System.Windows.Forms.Button()
        Me.lbl_Contador = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_ST = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Apuracao_IPI = New System.Windows.Forms.ComboBox()
        Me.txt_NrSeapa = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btn_Nome_NFOutras = New System.Windows.Forms.Button()
        Me.btn_Nome_NFVendas = New System.Windows.Forms.Button()
        Me.txt_Nome_NFOutras = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_Nome_NFVendas = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lblCentroCustoCMV = New System.Windows.Forms.Label()
        Me.btnCentroCustoCMV = New System.Windows.Forms.Button()
        Me.txtCentroCustoCMV = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_X_Controle_Entrega = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.lkb_Empresa = New System.Windows.Forms.LinkLabel()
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
        Me.cmbQDrive = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.img_Foto = New System.Windows.Forms.PictureBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.btn_Localizar = New System.Windows.Forms.Button()
        Me.btn_Apagar = New System.Windows.Forms.Button()
        Me.lbl_CaminhoImagem = New System.Windows.Forms.Label()
        Me.pnl_ConfiguracaoSigaV2 = New System.Windows.Forms.Panel()
        Me.gbx_ConfiguracaoSigaV2 = New System.Windows.Forms.GroupBox()
        Me.cmb_AmbienteConfiguracaoSigaV2 = New System.Windows.Forms.ComboBox()
        Me.lb_AmbienteConfiguracaoSigaV2 = New System.Windows.Forms.Label()
        Me.lb_SenhaConfiguracaoSigaV2 = New System.Windows.Forms.Label()
        Me.txt_SenhaConfiguracaoSigaV2 = New System.Windows.Forms.TextBox()
        Me.lb_UsuarioConfiguracaoSigaV2 = New System.Windows.Forms.Label()
        Me.txt_UsuarioConfiguracaoSigaV2 = New System.Windows.Forms.TextBox()
        Me.pnlConfiguracaoCidasc = New System.Windows.Forms.Panel()
        Me.gbxConfiguracaoCidasc = New System.Windows.Forms.GroupBox()
        Me.cmbAmbiente = New System.Windows.Forms.ComboBox()
        Me.lbAmbiente = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtNrRegistroCidasc = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtSenhaCidasc = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtUsuarioCidasc = New System.Windows.Forms.TextBox()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.lbl_Escritorio_Contabil = New System.Windows.Forms.Label()
        Me.btn_Escritorio_Contabil = New System.Windows.Forms.Button()
        Me.txt_Escritorio_Contabil = New System.Windows.Forms.TextBox()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.PanelUrlIntegracaoZen = New System.Windows.Forms.Panel()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txt_UrlIntegracaoZen = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.btn_TestarUrlIntegracaoZen = New System.Windows.Forms.Button()
        Me.PanelCodigoFabricanteDfcp = New System.Windows.Forms.Panel()
        Me.cmbCodigoFabricanteDfpc = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Fabricante_Dfpc = New System.Windows.Forms.Label()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.cmbSincronizarEDoc = New System.Windows.Forms.ComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.pnl_Habilitar_Personalizar_Menu = New System.Windows.Forms.Panel()
        Me.cmb_Habilitar_Personalizar_Menu = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.cmb_Validar_Licenca_Exercito_Entidade_Sem_Licenca = New System.Windows.Forms.ComboBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.cmb_Validar_Licenca_PF_Entidade_Sem_Licenca = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.cmb_Forma_Faturamento_Orcamento = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.cmb_Nr_Casas_Decimais_Valor_Unitario_Entrada = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.cmb_Nr_Casas_Decimais_Quantidades_Entrada = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrasDeducoes_CP = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrasDeducoes_CP = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrasDeducoes_CP = New System.Windows.Forms.Label()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrosAcrescimos_CP = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrosAcrescimos_CP = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrosAcrescimos_CP = New System.Windows.Forms.Label()
        Me.pnl_Historico_Multa_Pag = New System.Windows.Forms.Panel()
        Me.pnl_Conta_CTB_Multa_Pag = New System.Windows.Forms.Panel()
        Me.txt_Conta_CTB_Multa_Pag = New System.Windows.Forms.TextBox()
        Me.lab_Conta_CTB_Multa_Pag = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Multa_Pag = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_Multa_Pag = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.PanelHistoricoVariacaoPassiva = New System.Windows.Forms.Panel()
        Me.txtHistoricoVariacaoPassiva = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.btnHistoricoVariacaoPassiva = New System.Windows.Forms.Button()
        Me.lblHistoricoVariacaoPassiva = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrasDeducoes_CR = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrasDeducoes_CR = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrasDeducoes_CR = New System.Windows.Forms.Label()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrosAcrescimos_CR = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrosAcrescimos_CR = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrosAcrescimos_CR = New System.Windows.Forms.Label()
        Me.pnl_Historico_Multa_Rec = New System.Windows.Forms.Panel()
        Me.lbl_Historico_Multa_Rec = New System.Windows.Forms.Label()
        Me.txt_Historico_Multa_Rec = New System.Windows.Forms.TextBox()
        Me.btn_Historico_Multa_Rec = New System.Windows.Forms.Button()
        Me.lab_Historico_Multa_Rec = New System.Windows.Forms.Label()
        Me.pnl_Conta_CTB_Multa_Rec = New System.Windows.Forms.Panel()
        Me.lbl_Conta_CTB_Multa_Rec = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Multa_Rec = New System.Windows.Forms.TextBox()
        Me.btn_Conta_CTB_Multa_Rec = New System.Windows.Forms.Button()
        Me.lab_Conta_CTB_Multa_Rec = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txtContaCorrenteAdiantamento = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnContaCorrenteAdiantamento = New System.Windows.Forms.Button()
        Me.lblContaCorrenteAdiantamento = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.PanelHistoricoVariacaoAtiva = New System.Windows.Forms.Panel()
        Me.txtHistoricoVariacaoAtiva = New System.Windows.Forms.TextBox()
        Me.LabelHistoricoVariacaoAtiva = New System.Windows.Forms.Label()
        Me.btnHistoricoVariacaoAtiva = New System.Windows.Forms.Button()
        Me.lblHistoricoVariacaoAtiva = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel57.SuspendLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ConfiguracaoSigaV2.SuspendLayout()
        Me.gbx_ConfiguracaoSigaV2.SuspendLayout()
        Me.pnlConfiguracaoCidasc.SuspendLayout()
        Me.gbxConfiguracaoCidasc.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.PanelUrlIntegracaoZen.SuspendLayout()
        Me.PanelCodigoFabricanteDfcp.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.pnl_Habilitar_Personalizar_Menu.SuspendLayout()
        Me.Panel41.SuspendLayout()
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
        Me.Panel39.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.pnl_Historico_Multa_Pag.SuspendLayout()
        Me.pnl_Conta_CTB_Multa_Pag.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.PanelHistoricoVariacaoPassiva.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.pnl_Historico_Multa_Rec.SuspendLayout()
        Me.pnl_Conta_CTB_Multa_Rec.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.PanelHistoricoVariacaoAtiva.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.btn_ReceitaCrea, Me.btn_Detalhamento, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1277, 25)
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
        'btn_ReceitaCrea
        '
        Me.btn_ReceitaCrea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ReceitaCrea.Image = CType(resources.GetObject("btn_ReceitaCrea.Image"), System.Drawing.Image)
        Me.btn_ReceitaCrea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ReceitaCrea.Name = "btn_ReceitaCrea"
        Me.btn_ReceitaCrea.Size = New System.Drawing.Size(23, 22)
        Me.btn_ReceitaCrea.ToolTipText = "Receitas CREA"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_DadosAdicionais, Me.btn_InscricaoSubstitutoTributario, Me.AutorizaçãoDownloadXMLToolStripMenuItem, Me.LocalDeRetiradaToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_DadosAdicionais
        '
        Me.btn_DadosAdicionais.Name = "btn_DadosAdicionais"
        Me.btn_DadosAdicionais.Size = New System.Drawing.Size(232, 22)
        Me.btn_DadosAdicionais.Text = "Dados Adicionais"
        '
        'btn_InscricaoSubstitutoTributario
        '
        Me.btn_InscricaoSubstitutoTributario.Name = "btn_InscricaoSubstitutoTributario"
        Me.btn_InscricaoSubstitutoTributario.Size = New System.Drawing.Size(232, 22)
        Me.btn_InscricaoSubstitutoTributario.Text = "Inscrição Substituto Tributário"
        '
        'AutorizaçãoDownloadXMLToolStripMenuItem
        '
        Me.AutorizaçãoDownloadXMLToolStripMenuItem.Name = "AutorizaçãoDownloadXMLToolStripMenuItem"
        Me.AutorizaçãoDownloadXMLToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AutorizaçãoDownloadXMLToolStripMenuItem.Text = "Autorização Download XML"
        '
        'LocalDeRetiradaToolStripMenuItem
        '
        Me.LocalDeRetiradaToolStripMenuItem.Name = "LocalDeRetiradaToolStripMenuItem"
        Me.LocalDeRetiradaToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.LocalDeRetiradaToolStripMenuItem.Text = "Local de Retirada"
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
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(302, 48)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(624, 21)
        Me.txt_Filial.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(252, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Filial"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(390, 101)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 30
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(363, 95)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 6
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(302, 96)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 5
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(390, 77)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 34
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(363, 71)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 4
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(302, 72)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 3
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Recebimento_Servicos_AVista
        '
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.AutoSize = True
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.Name = "lbl_Conta_CTB_Recebimento_Servicos_AVista"
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.Size = New System.Drawing.Size(237, 13)
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.TabIndex = 141
        Me.lbl_Conta_CTB_Recebimento_Servicos_AVista.Text = "CONTA CONTABIL RECEBIMENTOS A VISTA"
        '
        'btn_Conta_CTB_Recebimento_Servicos_AVista
        '
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Name = "btn_Conta_CTB_Recebimento_Servicos_AVista"
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.TabIndex = 1
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.TabStop = False
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Tag = "tag_Conta_CTB_Recebimento_Servocos_AVista"
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.Text = "..."
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Recebimento_Servicos_AVista.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(92, 7)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(195, 13)
        Me.Label54.TabIndex = 140
        Me.Label54.Tag = "tag_Conta_CTB_Recebimento_Servocos_AVista"
        Me.Label54.Text = "Conta CTB de Receitas Serviços à Vista"
        '
        'txt_Conta_CTB_Recebimento_Servicos_AVista
        '
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.Name = "txt_Conta_CTB_Recebimento_Servicos_AVista"
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.TabIndex = 0
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.Tag = "tag_Conta_CTB_Recebimento_Servocos_AVista"
        Me.txt_Conta_CTB_Recebimento_Servicos_AVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Adiantamento_Rec
        '
        Me.lbl_Historico_Adiantamento_Rec.AutoSize = True
        Me.lbl_Historico_Adiantamento_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Adiantamento_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Adiantamento_Rec.Name = "lbl_Historico_Adiantamento_Rec"
        Me.lbl_Historico_Adiantamento_Rec.Size = New System.Drawing.Size(220, 13)
        Me.lbl_Historico_Adiantamento_Rec.TabIndex = 137
        Me.lbl_Historico_Adiantamento_Rec.Text = "HISTÓRICO ADIANTAMENTOS RECEBER"
        '
        'btn_Historico_Adiantamento_Rec
        '
        Me.btn_Historico_Adiantamento_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Adiantamento_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Adiantamento_Rec.Name = "btn_Historico_Adiantamento_Rec"
        Me.btn_Historico_Adiantamento_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Adiantamento_Rec.TabIndex = 1
        Me.btn_Historico_Adiantamento_Rec.Tag = "tag_Historico_Adiantamento_Rec"
        Me.btn_Historico_Adiantamento_Rec.Text = "..."
        Me.btn_Historico_Adiantamento_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Adiantamento_Rec.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(121, 7)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(166, 13)
        Me.Label40.TabIndex = 136
        Me.Label40.Tag = "tag_Historico_Adiantamento_Rec"
        Me.Label40.Text = "Histórico Adiantamentos Receber"
        '
        'txt_Historico_Adiantamento_Rec
        '
        Me.txt_Historico_Adiantamento_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Adiantamento_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Adiantamento_Rec.Name = "txt_Historico_Adiantamento_Rec"
        Me.txt_Historico_Adiantamento_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Adiantamento_Rec.TabIndex = 0
        Me.txt_Historico_Adiantamento_Rec.Tag = "tag_Historico_Adiantamento_Rec"
        Me.txt_Historico_Adiantamento_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Desconto_Rec
        '
        Me.lbl_Historico_Desconto_Rec.AutoSize = True
        Me.lbl_Historico_Desconto_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Desconto_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Desconto_Rec.Name = "lbl_Historico_Desconto_Rec"
        Me.lbl_Historico_Desconto_Rec.Size = New System.Drawing.Size(189, 13)
        Me.lbl_Historico_Desconto_Rec.TabIndex = 133
        Me.lbl_Historico_Desconto_Rec.Text = "HISTÓRICO DESCONTOS RECEBER"
        '
        'btn_Historico_Desconto_Rec
        '
        Me.btn_Historico_Desconto_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Desconto_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Desconto_Rec.Name = "btn_Historico_Desconto_Rec"
        Me.btn_Historico_Desconto_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Desconto_Rec.TabIndex = 1
        Me.btn_Historico_Desconto_Rec.Tag = "tag_Historico_Desconto_Rec"
        Me.btn_Historico_Desconto_Rec.Text = "..."
        Me.btn_Historico_Desconto_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Desconto_Rec.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(143, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(144, 13)
        Me.Label31.TabIndex = 132
        Me.Label31.Tag = "tag_Historico_Desconto_Rec"
        Me.Label31.Text = "Histórico Descontos Receber"
        '
        'txt_Historico_Desconto_Rec
        '
        Me.txt_Historico_Desconto_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Desconto_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Desconto_Rec.Name = "txt_Historico_Desconto_Rec"
        Me.txt_Historico_Desconto_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Desconto_Rec.TabIndex = 0
        Me.txt_Historico_Desconto_Rec.Tag = "tag_Historico_Desconto_Rec"
        Me.txt_Historico_Desconto_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Juros_Rec
        '
        Me.lbl_Historico_Juros_Rec.AutoSize = True
        Me.lbl_Historico_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Juros_Rec.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Juros_Rec.Name = "lbl_Historico_Juros_Rec"
        Me.lbl_Historico_Juros_Rec.Size = New System.Drawing.Size(161, 13)
        Me.lbl_Historico_Juros_Rec.TabIndex = 129
        Me.lbl_Historico_Juros_Rec.Text = "HISTÓRICO JUROS RECEBER"
        '
        'btn_Historico_Juros_Rec
        '
        Me.btn_Historico_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Juros_Rec.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Juros_Rec.Name = "btn_Historico_Juros_Rec"
        Me.btn_Historico_Juros_Rec.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Juros_Rec.TabIndex = 1
        Me.btn_Historico_Juros_Rec.Tag = "tag_Historico_Juros_Rec"
        Me.btn_Historico_Juros_Rec.Text = "..."
        Me.btn_Historico_Juros_Rec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Juros_Rec.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(167, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 13)
        Me.Label28.TabIndex = 128
        Me.Label28.Tag = "tag_Historico_Juros_Rec"
        Me.Label28.Text = "Histórico Juros Receber"
        '
        'txt_Historico_Juros_Rec
        '
        Me.txt_Historico_Juros_Rec.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Juros_Rec.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Juros_Rec.Name = "txt_Historico_Juros_Rec"
        Me.txt_Historico_Juros_Rec.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Juros_Rec.TabIndex = 0
        Me.txt_Historico_Juros_Rec.Tag = "tag_Historico_Juros_Rec"
        Me.txt_Historico_Juros_Rec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Recebimentos
        '
        Me.lbl_Historico_Recebimentos.AutoSize = True
        Me.lbl_Historico_Recebimentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Recebimentos.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Historico_Recebimentos.Name = "lbl_Historico_Recebimentos"
        Me.lbl_Historico_Recebimentos.Size = New System.Drawing.Size(205, 13)
        Me.lbl_Historico_Recebimentos.TabIndex = 125
        Me.lbl_Historico_Recebimentos.Text = "HISTÓRICO RECEBIMENTOS A VISTA"
        '
        'btn_Historico_Recebimentos
        '
        Me.btn_Historico_Recebimentos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Recebimentos.Location = New System.Drawing.Point(365, 2)
        Me.btn_Historico_Recebimentos.Name = "btn_Historico_Recebimentos"
        Me.btn_Historico_Recebimentos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Recebimentos.TabIndex = 1
        Me.btn_Historico_Recebimentos.Tag = "tag_Historico_Recebimentos"
        Me.btn_Historico_Recebimentos.Text = "..."
        Me.btn_Historico_Recebimentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Recebimentos.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(160, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(127, 13)
        Me.Label13.TabIndex = 124
        Me.Label13.Tag = "tag_Historico_Recebimentos"
        Me.Label13.Text = "Histórico Receitas à Vista"
        '
        'txt_Historico_Recebimentos
        '
        Me.txt_Historico_Recebimentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Recebimentos.Location = New System.Drawing.Point(304, 3)
        Me.txt_Historico_Recebimentos.Name = "txt_Historico_Recebimentos"
        Me.txt_Historico_Recebimentos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Recebimentos.TabIndex = 0
        Me.txt_Historico_Recebimentos.Tag = "tag_Historico_Recebimentos"
        Me.txt_Historico_Recebimentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Caixa_Recebimentos
        '
        Me.lbl_Conta_Caixa_Recebimentos.AutoSize = True
        Me.lbl_Conta_Caixa_Recebimentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Caixa_Recebimentos.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_Caixa_Recebimentos.Name = "lbl_Conta_Caixa_Recebimentos"
        Me.lbl_Conta_Caixa_Recebimentos.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Conta_Caixa_Recebimentos.TabIndex = 121
        Me.lbl_Conta_Caixa_Recebimentos.Text = "CONTA CORRENTE CAIXA"
        '
        'btn_Conta_Caixa_Recebimentos
        '
        Me.btn_Conta_Caixa_Recebimentos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Caixa_Recebimentos.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_Caixa_Recebimentos.Name = "btn_Conta_Caixa_Recebimentos"
        Me.btn_Conta_Caixa_Recebimentos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Caixa_Recebimentos.TabIndex = 1
        Me.btn_Conta_Caixa_Recebimentos.TabStop = False
        Me.btn_Conta_Caixa_Recebimentos.Tag = "tag_Conta_Caixa_Recebimentos"
        Me.btn_Conta_Caixa_Recebimentos.Text = "..."
        Me.btn_Conta_Caixa_Recebimentos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Caixa_Recebimentos.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(221, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 120
        Me.Label20.Tag = "tag_Conta_Caixa_Recebimentos"
        Me.Label20.Text = "Conta Caixa"
        '
        'txt_Conta_Caixa_Recebimentos
        '
        Me.txt_Conta_Caixa_Recebimentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Caixa_Recebimentos.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_Caixa_Recebimentos.Name = "txt_Conta_Caixa_Recebimentos"
        Me.txt_Conta_Caixa_Recebimentos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Caixa_Recebimentos.TabIndex = 0
        Me.txt_Conta_Caixa_Recebimentos.Tag = "tag_Conta_Caixa_Recebimentos"
        Me.txt_Conta_Caixa_Recebimentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_RecebimentoAVista
        '
        Me.lbl_Conta_CTB_RecebimentoAVista.AutoSize = True
        Me.lbl_Conta_CTB_RecebimentoAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_RecebimentoAVista.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Conta_CTB_RecebimentoAVista.Name = "lbl_Conta_CTB_RecebimentoAVista"
        Me.lbl_Conta_CTB_RecebimentoAVista.Size = New System.Drawing.Size(237, 13)
        Me.lbl_Conta_CTB_RecebimentoAVista.TabIndex = 117
        Me.lbl_Conta_CTB_RecebimentoAVista.Text = "CONTA CONTABIL RECEBIMENTOS A VISTA"
        '
        'btn_Conta_CTB_RecebimentoAVista
        '
        Me.btn_Conta_CTB_RecebimentoAVista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_RecebimentoAVista.Location = New System.Drawing.Point(365, 2)
        Me.btn_Conta_CTB_RecebimentoAVista.Name = "btn_Conta_CTB_RecebimentoAVista"
        Me.btn_Conta_CTB_RecebimentoAVista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_RecebimentoAVista.TabIndex = 1
        Me.btn_Conta_CTB_RecebimentoAVista.TabStop = False
        Me.btn_Conta_CTB_RecebimentoAVista.Tag = "tag_Conta_CTB_RecebimentoAVista"
        Me.btn_Conta_CTB_RecebimentoAVista.Text = "..."
        Me.btn_Conta_CTB_RecebimentoAVista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_RecebimentoAVista.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(74, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(213, 13)
        Me.Label19.TabIndex = 116
        Me.Label19.Tag = "tag_Conta_CTB_RecebimentoAVista"
        Me.Label19.Text = "Conta CTB de Receitas Mercadorias à Vista"
        '
        'txt_Conta_CTB_RecebimentoAVista
        '
        Me.txt_Conta_CTB_RecebimentoAVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_RecebimentoAVista.Location = New System.Drawing.Point(304, 3)
        Me.txt_Conta_CTB_RecebimentoAVista.Name = "txt_Conta_CTB_RecebimentoAVista"
        Me.txt_Conta_CTB_RecebimentoAVista.Size = New System.Drawing.Size(60, 21)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
