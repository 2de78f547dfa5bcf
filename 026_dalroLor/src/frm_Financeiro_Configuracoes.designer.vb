Partial Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.   
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Configuracoes))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Produtos_Duplicata = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.gb_Risco = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_Risco_Alto = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Risco_Medio = New System.Windows.Forms.TextBox()
        Me.txt_Risco_Baixo = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Baixa = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Baixa = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Baixa = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.gb_Dados_Padrao_Baixa_CR = New System.Windows.Forms.GroupBox()
        Me.gb_Dados_Padrao_Baixa_CP = New System.Windows.Forms.GroupBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.cmbBuscarContaContabilContasAPagar = New System.Windows.Forms.ComboBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txt_Moeda_CP = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_CP = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Baixa_CP = New System.Windows.Forms.TextBox()
        Me.btn_Conta_CTB_CP = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Baixa_CP = New System.Windows.Forms.Button()
        Me.txt_Conta_CTB_CP = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Baixa_CP = New System.Windows.Forms.Label()
        Me.lbl_Moeda_CP = New System.Windows.Forms.Label()
        Me.txt_Historico_CP = New System.Windows.Forms.TextBox()
        Me.btn_Moeda_CP = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_Historico_CP = New System.Windows.Forms.Button()
        Me.lbl_Historico_CP = New System.Windows.Forms.Label()
        Me.cmb_Recalcular_Parcelas = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Bloquear_Nosso_Numero = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_DadosConfiguracaoAcertoCooperados = New System.Windows.Forms.Panel()
        Me.GroupBoxCooperados = New System.Windows.Forms.GroupBox()
        Me.lbl_ModeloCRCooperado = New System.Windows.Forms.Label()
        Me.txt_ModeloCRCooperado = New System.Windows.Forms.TextBox()
        Me.btn_ModeloBaixaCR = New System.Windows.Forms.Button()
        Me.lbl_ModeloCPCooperado = New System.Windows.Forms.Label()
        Me.txt_ModeloCPCooperado = New System.Windows.Forms.TextBox()
        Me.btn_ModeloBaixaCP = New System.Windows.Forms.Button()
        Me.txt_FormaPagamentoCooperado = New System.Windows.Forms.TextBox()
        Me.btn_FormaPagamentoCooperado = New System.Windows.Forms.Button()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.lbl_CarteiraCooperado = New System.Windows.Forms.Label()
        Me.txt_CarteiraCooperado = New System.Windows.Forms.TextBox()
        Me.btn_CarteiraCooperado = New System.Windows.Forms.Button()
        Me.lbl_FormaPagamentoCooperado = New System.Windows.Forms.Label()
        Me.pnl_DadosCartaCobranca = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtContaEmailCobranca = New System.Windows.Forms.TextBox()
        Me.btnContaEmailCobranca = New System.Windows.Forms.Button()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.txtDiasVencimentoCartaCobranca = New System.Windows.Forms.TextBox()
        Me.lblNomeContaEmailCobranca = New System.Windows.Forms.Label()
        Me.pnl_DadosGeraisAdicional = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_NrFatura_Agrupada = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Conta_CTB_Credito_Obrigatorio = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Conta_CTB_Debito_Obrigatorio = New System.Windows.Forms.ComboBox()
        Me.cmb_Transferencia_Financeira_Devolucao_NF = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Gerar_Adiantamento_Devolucao = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Controlar_Vendedor_Agrupamento_Fatura = New System.Windows.Forms.ComboBox()
        Me.cmbPermiteSelecaoDeContaCorrenteAdiantamento = New System.Windows.Forms.ComboBox()
        Me.cmbPermiteTrocoNfVenda = New System.Windows.Forms.ComboBox()
        Me.cmb_Diferenca_Conciliacao = New System.Windows.Forms.ComboBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.cmb_Alerta_CR_Pendente_Baixa_CP = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Alerta_CP_Pendente_Baixa_CR = New System.Windows.Forms.ComboBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_Ultimo_Documento_CR = New System.Windows.Forms.TextBox()
        Me.cmb_Pesquisa_Historico_Cliente_Automatico = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_Pesquisa_Historico_Fornecedor_Automatico = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Adiantamento_Relatorios = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Email_Cobranca_Automatica = New System.Windows.Forms.ComboBox()
        Me.cmb_Obrigatorio_Informar_Historico_CP = New System.Windows.Forms.ComboBox()
        Me.lab_Email_Cobranca_Automatica = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Historico_CR = New System.Windows.Forms.ComboBox()
        Me.cmb_Gerar_Desdobramento_Automatico_Lcto_Diario = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Diferentes = New System.Windows.Forms.ComboBox()
        Me.cmb_Solicitar_Impressao_Recibo = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Devolucoes_Relatorio_Razao_Duplicatas_CR = New System.Windows.Forms.ComboBox()
        Me.cmb_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Pendencias_Financeiras_Grupo_Entidade = New System.Windows.Forms.ComboBox()
        Me.cmb_Copiar_Observacoes_Titulo_Baixa_Cheque = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.cmb_Copiar_Desdobro_Copiar_Registro = New System.Windows.Forms.ComboBox()
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CR = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmb_Padrao_Baixar_Adiantamento_Baixa_Multipla = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txt_Classificacao_Pesquisa_CTB_Baixa_CP = New System.Windows.Forms.TextBox()
        Me.cmb_Gerar_Multa_Separado_Baixas = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Agrupar_Titulos_Meses_Emissao_Diferentes = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_Validade_Analise_Consulta_Credito = New System.Windows.Forms.TextBox()
        Me.cmb_Juros_Diferenca_Titulos_Agrupados = New System.Windows.Forms.ComboBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_CentroCusto_ContaGerencial_BaixaMultipla = New System.Windows.Forms.ComboBox()
        Me.cmb_Obrigar_Carteira_Manutencao_Dados = New System.Windows.Forms.ComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Numero_NFSE_OBS_Agrupamento_de_Fatura = New System.Windows.Forms.ComboBox()
        Me.cmb_Gerar_Boletos_Saldo_Zero = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento = New System.Windows.Forms.ComboBox()
        Me.cmb_Sugerir_Data_Desdobramento_Igual_Lcto = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.cmb_Exibe_Mensagem_Situacao_Baixa_Titulo = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.pnl_DadosDesdobramentoCustos = New System.Windows.Forms.Panel()
        Me.gb_Desdobramento_Custos = New System.Windows.Forms.GroupBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.cmbDescontarRetencoesTotalDesdobramentoCusto = New System.Windows.Forms.ComboBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.cmbDeduzDescontoDesdobramentoCustoNotaVenda = New System.Windows.Forms.ComboBox()
        Me.cmbDeduzDescontoDesdobramentoCustoOutrasNotas = New System.Windows.Forms.ComboBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos_Baixas_CP = New System.Windows.Forms.ComboBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos_Baixas_CR = New System.Windows.Forms.ComboBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos_Transferencia_Contas_Correntes = New System.Windows.Forms.ComboBox()
        Me.cmb_Detalhar_Custos_Caixa_Diario = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lab_Detalhar_Custos_Caixa_Diario = New System.Windows.Forms.Label()
        Me.cmb_Nr_Casas_Decimais_PrCusto = New System.Windows.Forms.ComboBox()
        Me.cmb_Detalhar_Custos_Contas_APagar = New System.Windows.Forms.ComboBox()
        Me.lab_Detalhar_Custos_Contas_APagar = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos_AReceber = New System.Windows.Forms.ComboBox()
        Me.lab_Detalhar_Custos_AReceber = New System.Windows.Forms.Label()
        Me.cmb_Custos_CP_CR = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CR = New System.Windows.Forms.ComboBox()
        Me.cmb_Deduz_Desconto_Desdobramento_Custo_CP = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.pnl_DadosTef = New System.Windows.Forms.Panel()
        Me.gb_PDV = New System.Windows.Forms.GroupBox()
        Me.cmb_Agrupar_Lancamentos_Baixa_Multipla_TEF = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_CR_Operadora_Cartao_Baixa_Via_TEF = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cmb_Baixar_Titulos_Via_TEF = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.pnl_DadosCheques = New System.Windows.Forms.Panel()
        Me.gb_Cheques = New System.Windows.Forms.GroupBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.cmb_Permite_Excluir_Cheques_Vinculados_Baixa = New System.Windows.Forms.ComboBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.lbl_Carteira_Padrao_Cheques_Recebidos = New System.Windows.Forms.Label()
        Me.btn_Carteira_Padrao_Cheques_Recebidos = New System.Windows.Forms.Button()
        Me.txt_Carteira_Padrao_Cheques_Recebidos = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.cmb_Exportar_OBS_Movimentacao_Baixar_CHQ_Recebido = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cmb_Permite_Baixar_Titulo_Cheque_Valor_Diferente = New System.Windows.Forms.ComboBox()
        Me.cmb_Metodo_Gerar_Transferencia_Cheque = New System.Windows.Forms.ComboBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cmb_Padrao_Exibir_Cheques = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Conta_Corrente_Entrada_Baixa_Cheque_Recebido = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido = New System.Windows.Forms.TextBox()
        Me.cmb_Obrigatorio_Conta_Corrente_Transferencia_Cheques = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Padrao_CHQ_Emitido = New System.Windows.Forms.TextBox()
        Me.cmb_Exibir_Cheques_Conciliacao = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Padrao_CHQ_Emitido = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente_Padrao_CHQ_Emitido = New System.Windows.Forms.Label()
        Me.txt_Historico_CTB_Padrao_CHQ_Emitido = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.btn_Historico_CTB_Padrao_CHQ_Emitido = New System.Windows.Forms.Button()
        Me.lbl_Historico_CTB_Padrao_CHQ_Emitido = New System.Windows.Forms.Label()
        Me.cmb_Impressora_Danfe = New System.Windows.Forms.ComboBox()
        Me.lab_Impressora_Danfe = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Cheques_Relatorios = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas = New System.Windows.Forms.Panel()
        Me.pnl_DadosBaixaTitulosPagar = New System.Windows.Forms.Panel()
        Me.pnl_DadosBaixaTitulosReceber = New System.Windows.Forms.Panel()
        Me.pnl_DadosGerais = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmbConferenciaCaixaCega = New System.Windows.Forms.ComboBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.cmbExibirVencimentoTelaPagamento = New System.Windows.Forms.ComboBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.cmbGerarParcelasAutomaticamente = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoAVista = New System.Windows.Forms.TextBox()
        Me.lblFormaPagamentoAVista = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoAVista = New System.Windows.Forms.Button()
        Me.cmb_Visualiza_Boleto_Apos_Emissao_NF = New System.Windows.Forms.ComboBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.txt_FormasdePagamento_Autorizadas = New System.Windows.Forms.TextBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.txt_Dias_Data_Base_Juros_Multa = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txt_PrJuros_Mensal = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_PrMulta_Mensal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Controle_Pagamento_Autorizacao = New System.Windows.Forms.ComboBox()
        Me.txt_Conta_CTB_Exterior = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_CR_Automatico = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btn_Historico_CR_Automatico = New System.Windows.Forms.Button()
        Me.btn_Conta_CTB_Exterior_Diversos = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lbl_Conta_CTB_Exterior = New System.Windows.Forms.Label()
        Me.txt_Historico_CR_Automatico = New System.Windows.Forms.TextBox()
        Me.txt_Conta_CTB_Adiantamento_Fornecedor = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_CP_Automatico = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_Historico_CP_Automatico = New System.Windows.Forms.Button()
        Me.btn_Conta_CTB_Adiantamento_Fornecedor = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lbl_Conta_CTB_Adiantamento_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Historico_CP_Automatico = New System.Windows.Forms.TextBox()
        Me.txt_Conta_CTB_Adiantamento = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Adiantamento = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Adiantamento = New System.Windows.Forms.Button()
        Me.lb_GravarBancoPdfBoletoPendente = New System.Windows.Forms.Label()
        Me.cmbGravarBancoPdfBoletoPendente = New System.Windows.Forms.ComboBox()
        Me.lb_ObservacaoGravarBancoPdfBoletoPendente = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.gb_Risco.SuspendLayout()
        Me.gb_Dados_Padrao_Baixa_CR.SuspendLayout()
        Me.gb_Dados_Padrao_Baixa_CP.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_DadosConfiguracaoAcertoCooperados.SuspendLayout()
        Me.GroupBoxCooperados.SuspendLayout()
        Me.pnl_DadosCartaCobranca.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnl_DadosGeraisAdicional.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_DadosDesdobramentoCustos.SuspendLayout()
        Me.gb_Desdobramento_Custos.SuspendLayout()
        Me.pnl_DadosTef.SuspendLayout()
        Me.gb_PDV.SuspendLayout()
        Me.pnl_DadosCheques.SuspendLayout()
        Me.gb_Cheques.SuspendLayout()
        Me.pnl_DadosDiasMedioAtrasoCalculoRiscoVendas.SuspendLayout()
        Me.pnl_DadosBaixaTitulosPagar.SuspendLayout()
        Me.pnl_DadosBaixaTitulosReceber.SuspendLayout()
        Me.pnl_DadosGerais.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1429, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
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
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1039)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1429, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(97, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(246, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Exibir Produtos na Impressão da Duplicata"
        '
        'cmb_Exibir_Produtos_Duplicata
        '
        Me.cmb_Exibir_Produtos_Duplicata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Produtos_Duplicata.FormattingEnabled = True
        Me.cmb_Exibir_Produtos_Duplicata.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Produtos_Duplicata.Location = New System.Drawing.Point(360, 14)
        Me.cmb_Exibir_Produtos_Duplicata.Name = "cmb_Exibir_Produtos_Duplicata"
        Me.cmb_Exibir_Produtos_Duplicata.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Produtos_Duplicata.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(126, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(217, 13)
        Me.Label6.TabIndex = 204
        Me.Label6.Text = "Forma Pagamento Agrupamento de Faturas"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(360, 86)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 5
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(174, 90)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(169, 13)
        Me.Label17.TabIndex = 201
        Me.Label17.Text = "Carteira Agrupamento de Faturas"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(420, 85)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 6
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(451, 67)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 5
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(451, 90)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 8
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(420, 61)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 4
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(451, 43)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 2
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(360, 62)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 3
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(360, 38)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 1
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(168, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(175, 13)
        Me.Label9.TabIndex = 205
        Me.Label9.Text = "Convênio Agrupamento de Faturas"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(420, 37)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 2
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'gb_Risco
        '
        Me.gb_Risco.Controls.Add(Me.Label14)
        Me.gb_Risco.Controls.Add(Me.Label23)
        Me.gb_Risco.Controls.Add(Me.txt_Risco_Alto)
        Me.gb_Risco.Controls.Add(Me.Label24)
        Me.gb_Risco.Controls.Add(Me.txt_Risco_Medio)
        Me.gb_Risco.Controls.Add(Me.txt_Risco_Baixo)
        Me.gb_Risco.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Risco.Location = New System.Drawing.Point(5, 5)
        Me.gb_Risco.Name = "gb_Risco"
        Me.gb_Risco.Size = New System.Drawing.Size(1402, 100)
        Me.gb_Risco.TabIndex = 24
        Me.gb_Risco.TabStop = False
        Me.gb_Risco.Text = " Dias Médio de Atraso para Cálculo do Risco de Vendas "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(283, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 13)
        Me.Label14.TabIndex = 163
        Me.Label14.Tag = ""
        Me.Label14.Text = "Risco Baixo"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(290, 72)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 13)
        Me.Label23.TabIndex = 162
        Me.Label23.Tag = ""
        Me.Label23.Text = "Risco Alto"
        '
        'txt_Risco_Alto
        '
        Me.txt_Risco_Alto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Risco_Alto.Location = New System.Drawing.Point(363, 68)
        Me.txt_Risco_Alto.Name = "txt_Risco_Alto"
        Me.txt_Risco_Alto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Risco_Alto.TabIndex = 2
        Me.txt_Risco_Alto.Tag = ""
        Me.txt_Risco_Alto.Text = "0"
        Me.txt_Risco_Alto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(281, 48)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(63, 13)
        Me.Label24.TabIndex = 161
        Me.Label24.Tag = ""
        Me.Label24.Text = "Risco Médio"
        '
        'txt_Risco_Medio
        '
        Me.txt_Risco_Medio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Risco_Medio.Location = New System.Drawing.Point(363, 44)
        Me.txt_Risco_Medio.Name = "txt_Risco_Medio"
        Me.txt_Risco_Medio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Risco_Medio.TabIndex = 1
        Me.txt_Risco_Medio.Tag = ""
        Me.txt_Risco_Medio.Text = "0"
        Me.txt_Risco_Medio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Risco_Baixo
        '
        Me.txt_Risco_Baixo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Risco_Baixo.Location = New System.Drawing.Point(363, 20)
        Me.txt_Risco_Baixo.Name = "txt_Risco_Baixo"
        Me.txt_Risco_Baixo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Risco_Baixo.TabIndex = 0
        Me.txt_Risco_Baixo.Tag = ""
        Me.txt_Risco_Baixo.Text = "0"
        Me.txt_Risco_Baixo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(451, 16)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 217
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(420, 12)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 1
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(304, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 13)
        Me.Label20.TabIndex = 216
        Me.Label20.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(360, 13)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 0
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(451, 64)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 215
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(420, 60)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 5
        Me.btn_Historico.TabStop = False
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(253, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 214
        Me.Label7.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(360, 61)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 4
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Baixa
        '
        Me.lbl_Conta_Corrente_Baixa.AutoSize = True
        Me.lbl_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Baixa.Location = New System.Drawing.Point(451, 40)
        Me.lbl_Conta_Corrente_Baixa.Name = "lbl_Conta_Corrente_Baixa"
        Me.lbl_Conta_Corrente_Baixa.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente_Baixa.TabIndex = 213
        Me.lbl_Conta_Corrente_Baixa.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente_Baixa
        '
        Me.btn_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Baixa.Location = New System.Drawing.Point(420, 36)
        Me.btn_Conta_Corrente_Baixa.Name = "btn_Conta_Corrente_Baixa"
        Me.btn_Conta_Corrente_Baixa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Baixa.TabIndex = 3
        Me.btn_Conta_Corrente_Baixa.TabStop = False
        Me.btn_Conta_Corrente_Baixa.Text = "..."
        Me.btn_Conta_Corrente_Baixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Baixa.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(261, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 13)
        Me.Label11.TabIndex = 212
        Me.Label11.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente_Baixa
        '
        Me.txt_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Baixa.Location = New System.Drawing.Point(360, 37)
        Me.txt_Conta_Corrente_Baixa.Name = "txt_Conta_Corrente_Baixa"
        Me.txt_Conta_Corrente_Baixa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Baixa.TabIndex = 2
        Me.txt_Conta_Corrente_Baixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(451, 88)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 221
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(420, 84)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 7
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(265, 88)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 13)
        Me.Label30.TabIndex = 220
        Me.Label30.Text = "Conta Contábil"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(360, 85)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 6
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Dados_Padrao_Baixa_CR
        '
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.txt_Moeda)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.lbl_Conta_CTB)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.txt_Conta_Corrente_Baixa)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.btn_Conta_CTB)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.Label11)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.Label30)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.btn_Conta_Corrente_Baixa)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.txt_Conta_CTB)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.lbl_Conta_Corrente_Baixa)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.lbl_Moeda)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.txt_Historico)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.btn_Moeda)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.Label7)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.Label20)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.btn_Historico)
        Me.gb_Dados_Padrao_Baixa_CR.Controls.Add(Me.lbl_Historico)
        Me.gb_Dados_Padrao_Baixa_CR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Dados_Padrao_Baixa_CR.Location = New System.Drawing.Point(5, 5)
        Me.gb_Dados_Padrao_Baixa_CR.Name = "gb_Dados_Padrao_Baixa_CR"
        Me.gb_Dados_Padrao_Baixa_CR.Size = New System.Drawing.Size(1402, 117)
        Me.gb_Dados_Padrao_Baixa_CR.TabIndex = 22
        Me.gb_Dados_Padrao_Baixa_CR.TabStop = False
        Me.gb_Dados_Padrao_Baixa_CR.Text = " Dados Padrões para Baixa de Títulos à Receber "
        '
        'gb_Dados_Padrao_Baixa_CP
        '
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label107)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.cmbBuscarContaContabilContasAPagar)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label108)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.txt_Moeda_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.lbl_Conta_CTB_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.txt_Conta_Corrente_Baixa_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.btn_Conta_CTB_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label2)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label4)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.btn_Conta_Corrente_Baixa_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.txt_Conta_CTB_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.lbl_Conta_Corrente_Baixa_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.lbl_Moeda_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.txt_Historico_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.btn_Moeda_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label10)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.Label12)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.btn_Historico_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Controls.Add(Me.lbl_Historico_CP)
        Me.gb_Dados_Padrao_Baixa_CP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Dados_Padrao_Baixa_CP.Location = New System.Drawing.Point(5, 5)
        Me.gb_Dados_Padrao_Baixa_CP.Name = "gb_Dados_Padrao_Baixa_CP"
        Me.gb_Dados_Padrao_Baixa_CP.Size = New System.Drawing.Size(1402, 145)
        Me.gb_Dados_Padrao_Baixa_CP.TabIndex = 23
        Me.gb_Dados_Padrao_Baixa_CP.TabStop = False
        Me.gb_Dados_Padrao_Baixa_CP.Text = " Dados Padrões para Baixa de Títulos à Pagar "
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(429, 120)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(808, 13)
        Me.Label107.TabIndex = 356
        Me.Label107.Tag = "tag_Permite_Baixar_Titulo_Cheque_Valor_Diferente"
        Me.Label107.Text = "[ Busca a conta contábil do lançamento de CP, caso não identifique permanece fazen" &
    "do a pesquisa no fornecedor e configuração do financeiro]"
        '
        'cmbBuscarContaContabilContasAPagar
        '
        Me.cmbBuscarContaContabilContasAPagar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuscarContaContabilContasAPagar.FormattingEnabled = True
        Me.cmbBuscarContaContabilContasAPagar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbBuscarContaContabilContasAPagar.Location = New System.Drawing.Point(363, 116)
        Me.cmbBuscarContaContabilContasAPagar.Name = "cmbBuscarContaContabilContasAPagar"
        Me.cmbBuscarContaContabilContasAPagar.Size = New System.Drawing.Size(60, 21)
        Me.cmbBuscarContaContabilContasAPagar.TabIndex = 354
        Me.cmbBuscarContaContabilContasAPagar.Tag = ""
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(139, 120)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(205, 13)
        Me.Label108.TabIndex = 355
        Me.Label108.Tag = ""
        Me.Label108.Text = "Buscar Conta Contábil do Contas a Pagar"
        '
        'txt_Moeda_CP
        '
        Me.txt_Moeda_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda_CP.Location = New System.Drawing.Point(362, 20)
        Me.txt_Moeda_CP.Name = "txt_Moeda_CP"
        Me.txt_Moeda_CP.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda_CP.TabIndex = 0
        Me.txt_Moeda_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_CP
        '
        Me.lbl_Conta_CTB_CP.AutoSize = True
        Me.lbl_Conta_CTB_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_CP.Location = New System.Drawing.Point(449, 96)
        Me.lbl_Conta_CTB_CP.Name = "lbl_Conta_CTB_CP"
        Me.lbl_Conta_CTB_CP.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_CP.TabIndex = 221
        Me.lbl_Conta_CTB_CP.Text = "CONTA CONTABIL"
        '
        'txt_Conta_Corrente_Baixa_CP
        '
        Me.txt_Conta_Corrente_Baixa_CP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Baixa_CP.Location = New System.Drawing.Point(362, 44)
        Me.txt_Conta_Corrente_Baixa_CP.Name = "txt_Conta_Corrente_Baixa_CP"
        Me.txt_Conta_Corrente_Baixa_CP.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Baixa_CP.TabIndex = 2
        Me.txt_Conta_Corrente_Baixa_CP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Conta_CTB_CP
        '
        Me.btn_Conta_CTB_CP.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_CP.Location = New System.Drawing.Point(422, 91)
        Me.btn_Conta_CTB_CP.Name = "btn_Conta_CTB_CP"
        Me.btn_Conta_CTB_CP.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_CP.TabIndex = 7
        Me.btn_Conta_CTB_CP.TabStop = False
        Me.btn_Conta_CTB_CP.Text = "..."
        Me.btn_Conta_CTB_CP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_CP.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class
