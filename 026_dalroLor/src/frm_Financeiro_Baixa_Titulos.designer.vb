Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Baixa_Titulos))
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Baixar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Abrir_LancamentoSelecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_brirCadastroDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirNotaFiscal_VendaSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Gerar_Cheques = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Cheques_Unico = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Baixa_Coletiva = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GeraCR_Agrupado = New System.Windows.Forms.ToolStripButton()
        Me.btn_GeraCP_Agrupado = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Recibos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Espelho = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Espelho_Selecionados = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Email = New System.Windows.Forms.ToolStripButton()
        Me.btn_SituacaoTitulos = New System.Windows.Forms.ToolStripButton()
        Me.btnConfigurarColunasGrid = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Incluir_Serasa_Pefin = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir_Serasa_Pefin = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.txt_PrMulta_Mensal = New System.Windows.Forms.TextBox()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.txt_NrDias_Tolerancia = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.txt_PrJuros_Mensal = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.txt_DtBase_Juros = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.lab_Situacao = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.cmb_Situacao_Filtro = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Nosso_Numero_Inicial = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Nosso_Numero_Final = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.gb_Filtrar_Titulos = New System.Windows.Forms.GroupBox()
        Me.X_Ambos = New System.Windows.Forms.RadioButton()
        Me.X_Cheques = New System.Windows.Forms.RadioButton()
        Me.X_Titulos_AReceber = New System.Windows.Forms.RadioButton()
        Me.grbAtualizarSituacaoTitulos = New System.Windows.Forms.GroupBox()
        Me.txtDataAtualizacaoSituacao = New System.Windows.Forms.TextBox()
        Me.labelDataAtualizacaoSituacao = New System.Windows.Forms.Label()
        Me.lblContaCorrenteEntrada = New System.Windows.Forms.Label()
        Me.gb_BaixaColetiva = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_Baixa_Adto_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_NrCheque = New System.Windows.Forms.TextBox()
        Me.cmd_Executa_Baixa = New System.Windows.Forms.Button()
        Me.cmd_Cancelar_Baixa = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_DtRecebimento = New System.Windows.Forms.TextBox()
        Me.lab_DtColetiva = New System.Windows.Forms.Label()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Baixa = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Baixa = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Baixa = New System.Windows.Forms.TextBox()
        Me.txtContaCorrenteEntrada = New System.Windows.Forms.TextBox()
        Me.btnContaCorrenteEntrada = New System.Windows.Forms.Button()
        Me.labelContaCorrenteEntrada = New System.Windows.Forms.Label()
        Me.lblSituacao = New System.Windows.Forms.Label()
        Me.txtSituacao = New System.Windows.Forms.TextBox()
        Me.btnSituacao = New System.Windows.Forms.Button()
        Me.labelSituacao = New System.Windows.Forms.Label()
        Me.cmdAtualizarSituacaoTitulos = New System.Windows.Forms.Button()
        Me.grb_Visualizar = New System.Windows.Forms.GroupBox()
        Me.X_EmAberto = New System.Windows.Forms.RadioButton()
        Me.X_Todos = New System.Windows.Forms.RadioButton()
        Me.X_Baixados = New System.Windows.Forms.RadioButton()
        Me.X_Vencidos = New System.Windows.Forms.RadioButton()
        Me.X_AVencer = New System.Windows.Forms.RadioButton()
        Me.Menu_Grid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_AnotacoesNaAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_NovaAnotacaoNaAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Separador_Financeiro = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Autorizar_Pagamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Historico_Situacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_Filtro = New System.Windows.Forms.Panel()
        Me.Panel_Filtros_Busca = New System.Windows.Forms.Panel()
        Me.PanelConvenioEmpresa = New System.Windows.Forms.Panel()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.btn_Convenio_Empresa = New System.Windows.Forms.Button()
        Me.txt_Convenio_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.PanelConvenio = New System.Windows.Forms.Panel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.PanelMulta = New System.Windows.Forms.Panel()
        Me.PanelJuros = New System.Windows.Forms.Panel()
        Me.PanelDataBaseJuros = New System.Windows.Forms.Panel()
        Me.PanelSituacao = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCarteiraParcela = New System.Windows.Forms.TextBox()
        Me.btnCarteiraParcela = New System.Windows.Forms.Button()
        Me.lblCarteiraParcela = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.PanelCarteira = New System.Windows.Forms.Panel()
        Me.PanelFormaPagamento = New System.Windows.Forms.Panel()
        Me.PanelGrupoEntidade = New System.Windows.Forms.Panel()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.PanelContaCorrente = New System.Windows.Forms.Panel()
        Me.PanelEntidade = New System.Windows.Forms.Panel()
        Me.PanelNumeroNSU = New System.Windows.Forms.Panel()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtNumeroNSUFinal = New System.Windows.Forms.TextBox()
        Me.txtNumeroNSUInicial = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.PanelNossoNumero = New System.Windows.Forms.Panel()
        Me.PanelNumeroNfse = New System.Windows.Forms.Panel()
        Me.txtNrNfseFinal = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtNrNfseInicial = New System.Windows.Forms.TextBox()
        Me.PanelNumeroDocumento = New System.Windows.Forms.Panel()
        Me.PanelValorSaldo = New System.Windows.Forms.Panel()
        Me.PanelDataBaixa = New System.Windows.Forms.Panel()
        Me.txt_DtBaixa_Inicial = New System.Windows.Forms.TextBox()
        Me.lab_DtBaixa_De = New System.Windows.Forms.Label()
        Me.lab_DtBaixa_A = New System.Windows.Forms.Label()
        Me.txt_DtBaixa_Final = New System.Windows.Forms.TextBox()
        Me.PanelDataEmissao = New System.Windows.Forms.Panel()
        Me.PanelLancamento = New System.Windows.Forms.Panel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtDtLancamentoInicial = New System.Windows.Forms.TextBox()
        Me.txtDtLancamentoFinal = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.PanelVencimento = New System.Windows.Forms.Panel()
        Me.pnl_Valores = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lbl_VlBaixado = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Total_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_VlJuros_Selecionado = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_VlMulta_Selecionado = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Contas_AReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Contas_AReceber = New DataHelper.DataGridViewSummary.DataGridViewSummary()
        Me.tab_Contas_APagar = New System.Windows.Forms.TabPage()
        Me.dgv_Contas_APagar = New DataHelper.DataGridViewSummary.DataGridViewSummary()
        Me.PanelPrincipal = New System.Windows.Forms.SplitContainer()
        Me.X_BAIXAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me._VL_ACRESCIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_MULTA_CALCULADO_BAIXA_TITULOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_PARCELA_ORIGINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIACAO_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GEROU_REMESSA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONVENIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ATRASO_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NUMERO_NFSE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_PORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_BAIXA_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_AUTORIZADO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_JUROS_CALCULADO_BAIXA_TITULOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_RECEBIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_REC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_PAGAMENTO_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_MOVIMENTA_LIMITE_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_JUROS_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_SALDO_JUROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_CONVENIO_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._PR_DESCONTO_CONVENIO_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ID_BAIXA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_EMITIDA_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXAR_CP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me._CD_LANCAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_DOCUMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_EMPRESA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_CARTEIRA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIACAO_CARTEIRA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_FORMA_PAGAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_PORTADOR_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ATRASO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORNECEDOR_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ACEITE_BOLETO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PORTADOR_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_BAIXA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REFERENTE_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._X_AUTORIZADO_EXTENSO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_PAGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_PAGAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_MOEDA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_COTACAO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ENTRADA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ORIGEM_DADOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ITEM_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ID_BAIXA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_EMITIDA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtrar_Titulos.SuspendLayout()
        Me.grbAtualizarSituacaoTitulos.SuspendLayout()
        Me.gb_BaixaColetiva.SuspendLayout()
        Me.grb_Visualizar.SuspendLayout()
        Me.Menu_Grid.SuspendLayout()
        Me.pnl_Filtro.SuspendLayout()
        Me.Panel_Filtros_Busca.SuspendLayout()
        Me.PanelConvenioEmpresa.SuspendLayout()
        Me.PanelConvenio.SuspendLayout()
        Me.PanelMulta.SuspendLayout()
        Me.PanelJuros.SuspendLayout()
        Me.PanelDataBaseJuros.SuspendLayout()
        Me.PanelSituacao.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelCarteira.SuspendLayout()
        Me.PanelFormaPagamento.SuspendLayout()
        Me.PanelGrupoEntidade.SuspendLayout()
        Me.PanelContaCorrente.SuspendLayout()
        Me.PanelEntidade.SuspendLayout()
        Me.PanelNumeroNSU.SuspendLayout()
        Me.PanelNossoNumero.SuspendLayout()
        Me.PanelNumeroNfse.SuspendLayout()
        Me.PanelNumeroDocumento.SuspendLayout()
        Me.PanelValorSaldo.SuspendLayout()
        Me.PanelDataBaixa.SuspendLayout()
        Me.PanelDataEmissao.SuspendLayout()
        Me.PanelLancamento.SuspendLayout()
        Me.PanelVencimento.SuspendLayout()
        Me.pnl_Valores.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Contas_AReceber.SuspendLayout()
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Contas_APagar.SuspendLayout()
        CType(Me.dgv_Contas_APagar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPrincipal.Panel1.SuspendLayout()
        Me.PanelPrincipal.Panel2.SuspendLayout()
        Me.PanelPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(38, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number de items"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Baixar, Me.separador1, Me.btn_Abrir, Me.ToolStripSeparator6, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.separador4, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator8, Me.btn_Gerar_Cheques, Me.btn_Gerar_Cheques_Unico, Me.ToolStripSeparator4, Me.btn_Baixa_Coletiva, Me.ToolStripSeparator5, Me.btn_GeraCR_Agrupado, Me.btn_GeraCP_Agrupado, Me.ToolStripSeparator7, Me.btn_Imprimir, Me.btn_Email, Me.btn_SituacaoTitulos, Me.btnConfigurarColunasGrid, Me.ToolStripSeparator9, Me.btn_Detalhamento, Me.btn_Excluir})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1284, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel1.Text = "de {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'btn_Baixar
        '
        Me.btn_Baixar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Baixar.Image = CType(resources.GetObject("btn_Baixar.Image"), System.Drawing.Image)
        Me.btn_Baixar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Baixar.Name = "btn_Baixar"
        Me.btn_Baixar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Baixar.ToolTipText = "Baixar Título"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir
        '
        Me.btn_Abrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Abrir_LancamentoSelecionado, Me.btn_brirCadastroDaEntidadeSelecionada, Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada, Me.AbrirNotaFiscal_VendaSelecionada})
        Me.btn_Abrir.Image = CType(resources.GetObject("btn_Abrir.Image"), System.Drawing.Image)
        Me.btn_Abrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir.Name = "btn_Abrir"
        Me.btn_Abrir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Abrir.ToolTipText = "Abrir Lançamento"
        '
        'btn_Abrir_LancamentoSelecionado
        '
        Me.btn_Abrir_LancamentoSelecionado.Name = "btn_Abrir_LancamentoSelecionado"
        Me.btn_Abrir_LancamentoSelecionado.Size = New System.Drawing.Size(338, 22)
        Me.btn_Abrir_LancamentoSelecionado.Text = "Abrir Lançamento Selecionado"
        '
        'btn_brirCadastroDaEntidadeSelecionada
        '
        Me.btn_brirCadastroDaEntidadeSelecionada.Name = "btn_brirCadastroDaEntidadeSelecionada"
        Me.btn_brirCadastroDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_brirCadastroDaEntidadeSelecionada.Text = "Abrir Cadastro da Entidade Selecionada"
        '
        'btn_AbrirHistoricoResumidoDaEntidadeSelecionada
        '
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Name = "btn_AbrirHistoricoResumidoDaEntidadeSelecionada"
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Text = "Abrir Histórico Resumido da Entidade Selecionada"
        '
        'AbrirNotaFiscal_VendaSelecionada
        '
        Me.AbrirNotaFiscal_VendaSelecionada.Name = "AbrirNotaFiscal_VendaSelecionada"
        Me.AbrirNotaFiscal_VendaSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.AbrirNotaFiscal_VendaSelecionada.Text = "Abrir Nota Fiscal"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Move first"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Move previous"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(50, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Move next"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Move last"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Titulos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Títulos"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Gerar_Cheques
        '
        Me.btn_Gerar_Cheques.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Cheques.Enabled = False
        Me.btn_Gerar_Cheques.Image = CType(resources.GetObject("btn_Gerar_Cheques.Image"), System.Drawing.Image)
        Me.btn_Gerar_Cheques.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Cheques.Name = "btn_Gerar_Cheques"
        Me.btn_Gerar_Cheques.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Cheques.ToolTipText = "Gerar Cheques dos Titulos Selecionados - Um Cheque para cada Título"
        '
        'btn_Gerar_Cheques_Unico
        '
        Me.btn_Gerar_Cheques_Unico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Cheques_Unico.Enabled = False
        Me.btn_Gerar_Cheques_Unico.Image = CType(resources.GetObject("btn_Gerar_Cheques_Unico.Image"), System.Drawing.Image)
        Me.btn_Gerar_Cheques_Unico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Cheques_Unico.Name = "btn_Gerar_Cheques_Unico"
        Me.btn_Gerar_Cheques_Unico.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Cheques_Unico.ToolTipText = "Gerar Cheques dos Titulos Selecionados - Um Único Cheque"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Baixa_Coletiva
        '
        Me.btn_Baixa_Coletiva.CheckOnClick = True
        Me.btn_Baixa_Coletiva.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Baixa_Coletiva.Image = CType(resources.GetObject("btn_Baixa_Coletiva.Image"), System.Drawing.Image)
        Me.btn_Baixa_Coletiva.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Baixa_Coletiva.Name = "btn_Baixa_Coletiva"
        Me.btn_Baixa_Coletiva.Size = New System.Drawing.Size(23, 22)
        Me.btn_Baixa_Coletiva.Text = "ToolStripButton6"
        Me.btn_Baixa_Coletiva.ToolTipText = "Baixar Todos os Titulos Selecionados"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_GeraCR_Agrupado
        '
        Me.btn_GeraCR_Agrupado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_GeraCR_Agrupado.Image = CType(resources.GetObject("btn_GeraCR_Agrupado.Image"), System.Drawing.Image)
        Me.btn_GeraCR_Agrupado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GeraCR_Agrupado.Name = "btn_GeraCR_Agrupado"
        Me.btn_GeraCR_Agrupado.Size = New System.Drawing.Size(23, 22)
        Me.btn_GeraCR_Agrupado.ToolTipText = "Gerar um Único Lançamento no Contas a Receber"
        '
        'btn_GeraCP_Agrupado
        '
        Me.btn_GeraCP_Agrupado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_GeraCP_Agrupado.Enabled = False
        Me.btn_GeraCP_Agrupado.Image = CType(resources.GetObject("btn_GeraCP_Agrupado.Image"), System.Drawing.Image)
        Me.btn_GeraCP_Agrupado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GeraCP_Agrupado.Name = "btn_GeraCP_Agrupado"
        Me.btn_GeraCP_Agrupado.Size = New System.Drawing.Size(23, 22)
        Me.btn_GeraCP_Agrupado.ToolTipText = "Gerar um Único Lançamento no Contas a Pagar"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Recibos, Me.btn_Imprimir_Espelho, Me.btn_Imprimir_Espelho_Selecionados})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_Recibos
        '
        Me.btn_Imprimir_Recibos.Name = "btn_Imprimir_Recibos"
        Me.btn_Imprimir_Recibos.Size = New System.Drawing.Size(296, 22)
        Me.btn_Imprimir_Recibos.Text = "Imprimir Recibo dos Títulos Selecionados"
        '
        'btn_Imprimir_Espelho
        '
        Me.btn_Imprimir_Espelho.Name = "btn_Imprimir_Espelho"
        Me.btn_Imprimir_Espelho.Size = New System.Drawing.Size(296, 22)
        Me.btn_Imprimir_Espelho.Text = "Imprimir Espelho dos Títulos Pesquisados"
        '
        'btn_Imprimir_Espelho_Selecionados
        '
        Me.btn_Imprimir_Espelho_Selecionados.Name = "btn_Imprimir_Espelho_Selecionados"
        Me.btn_Imprimir_Espelho_Selecionados.Size = New System.Drawing.Size(296, 22)
        Me.btn_Imprimir_Espelho_Selecionados.Text = "Imprimir Espelho dos Títulos Selecionados"
        '
        'btn_Email
        '
        Me.btn_Email.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Email.Enabled = False
        Me.btn_Email.Image = CType(resources.GetObject("btn_Email.Image"), System.Drawing.Image)
        Me.btn_Email.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Email.Name = "btn_Email"
        Me.btn_Email.Size = New System.Drawing.Size(23, 22)
        Me.btn_Email.Text = "Enviar E-mail Carta Cobrança Títulos À Vencer / Vencidos"
        '
        'btn_SituacaoTitulos
        '
        Me.btn_SituacaoTitulos.CheckOnClick = True
        Me.btn_SituacaoTitulos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_SituacaoTitulos.Image = CType(resources.GetObject("btn_SituacaoTitulos.Image"), System.Drawing.Image)
        Me.btn_SituacaoTitulos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_SituacaoTitulos.Name = "btn_SituacaoTitulos"
        Me.btn_SituacaoTitulos.Size = New System.Drawing.Size(23, 22)
        Me.btn_SituacaoTitulos.ToolTipText = "Atualizar Situação de Títulos"
        '
        'btnConfigurarColunasGrid
        '
        Me.btnConfigurarColunasGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.Caret
        Me.btnConfigurarColunasGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConfigurarColunasGrid.Image = CType(resources.GetObject("btnConfigurarColunasGrid.Image"), System.Drawing.Image)
        Me.btnConfigurarColunasGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfigurarColunasGrid.Name = "btnConfigurarColunasGrid"
        Me.btnConfigurarColunasGrid.Size = New System.Drawing.Size(23, 22)
        Me.btnConfigurarColunasGrid.ToolTipText = "Configurar Visualização das Colunas"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Incluir_Serasa_Pefin, Me.btn_Excluir_Serasa_Pefin})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Incluir_Serasa_Pefin
        '
        Me.btn_Incluir_Serasa_Pefin.Name = "btn_Incluir_Serasa_Pefin"
        Me.btn_Incluir_Serasa_Pefin.Size = New System.Drawing.Size(297, 22)
        Me.btn_Incluir_Serasa_Pefin.Text = "Incluir Títulos Selecionados - Serasa PEFIN"
        '
        'btn_Excluir_Serasa_Pefin
        '
        Me.btn_Excluir_Serasa_Pefin.Name = "btn_Excluir_Serasa_Pefin"
        Me.btn_Excluir_Serasa_Pefin.Size = New System.Drawing.Size(297, 22)
        Me.btn_Excluir_Serasa_Pefin.Text = "Excluir Títulos Selecionados - Serasa PEFIN"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.ToolTipText = "Excluir Baixas de Títulos"
        '
        'txt_PrMulta_Mensal
        '
        Me.txt_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta_Mensal.Location = New System.Drawing.Point(141, 1)
        Me.txt_PrMulta_Mensal.Name = "txt_PrMulta_Mensal"
        Me.txt_PrMulta_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta_Mensal.TabIndex = 31
        Me.txt_PrMulta_Mensal.Tag = "tag_Multa"
        Me.txt_PrMulta_Mensal.Text = "0,00"
        Me.txt_PrMulta_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Entidade
        '
        Me.txt_Entidade.AccessibleDescription = "isFiltro"
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(142, 2)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 14
        Me.txt_Entidade.Tag = "tag_Entidade"
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(71, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Tag = "tag_Entidade"
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(202, 1)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 15
        Me.btn_Entidade.Tag = "tag_Entidade"
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(230, 6)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Tag = "tag_Entidade"
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(72, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 209
        Me.Label25.Tag = "tag_Multa"
        Me.Label25.Text = "% Multa"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.AccessibleDescription = "isFiltro"
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(142, 2)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 16
        Me.txt_Conta_Corrente.Tag = "tag_ContaCorrente"
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(38, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 96
        Me.Label9.Tag = "tag_ContaCorrente"
        Me.Label9.Text = "Conta Corrente"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(202, 1)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 17
        Me.btn_Conta_Corrente.Tag = "tag_ContaCorrente"
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(230, 6)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 97
        Me.lbl_Conta_Corrente.Tag = "tag_ContaCorrente"
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'txt_NrDias_Tolerancia
        '
        Me.txt_NrDias_Tolerancia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Tolerancia.Location = New System.Drawing.Point(231, 1)
        Me.txt_NrDias_Tolerancia.Name = "txt_NrDias_Tolerancia"
        Me.txt_NrDias_Tolerancia.Size = New System.Drawing.Size(36, 21)
        Me.txt_NrDias_Tolerancia.TabIndex = 29
        Me.txt_NrDias_Tolerancia.Tag = "tag_DataBaseJuros"
        Me.txt_NrDias_Tolerancia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(230, 6)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 183
        Me.lbl_FrPagto.Tag = "tag_FormaPagamento"
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'txt_PrJuros_Mensal
        '
        Me.txt_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros_Mensal.Location = New System.Drawing.Point(141, 1)
        Me.txt_PrJuros_Mensal.Name = "txt_PrJuros_Mensal"
        Me.txt_PrJuros_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros_Mensal.TabIndex = 30
        Me.txt_PrJuros_Mensal.Tag = "tag_Juros"
        Me.txt_PrJuros_Mensal.Text = "0,00"
        Me.txt_PrJuros_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(202, 1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 21
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_FormaPagamento"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(36, 5)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 13)
        Me.Label18.TabIndex = 202
        Me.Label18.Tag = "tag_Juros"
        Me.Label18.Text = "% Juros Mensal"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.AccessibleDescription = "isFiltro"
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(142, 2)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 20
        Me.txt_FrPagto.Tag = "tag_FormaPagamento"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
