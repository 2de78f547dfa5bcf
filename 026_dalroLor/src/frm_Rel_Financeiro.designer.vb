Partial Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Financeiro))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnlExibirDesdobramentoContasAPagar = New System.Windows.Forms.Panel()
        Me.cmbExibirDesdobramentoContasAPagar = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.pnlExibirProjecoesFinanceiras = New System.Windows.Forms.Panel()
        Me.cmbExibirProjecoesFinanceiras = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlExibirAdiantamentos = New System.Windows.Forms.Panel()
        Me.cmbExibirAdiantamentos = New System.Windows.Forms.ComboBox()
        Me.lbExibirAdiantamentos = New System.Windows.Forms.Label()
        Me.pnlExibirLancamentosDiarios = New System.Windows.Forms.Panel()
        Me.cmbExibirLancamentosDiarios = New System.Windows.Forms.ComboBox()
        Me.lbExibirLancamentosDiarios = New System.Windows.Forms.Label()
        Me.pnlExibirTranferenciasEntreContas = New System.Windows.Forms.Panel()
        Me.cmbExibirTransferenciasEntreContas = New System.Windows.Forms.ComboBox()
        Me.lbExibirTranferenciasEntreContas = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Entidade = New System.Windows.Forms.Panel()
        Me.cmb_Tipo_Entidade = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Somente_Adto_Fornecedor = New System.Windows.Forms.Panel()
        Me.cmb_Transferencia_Cheques = New System.Windows.Forms.ComboBox()
        Me.lab_Transferencia_Cheques = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Somente_Adto_Fornecedor = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Somente_Adto_Cliente = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Somente_Adto_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Todas_Filiais = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Todas_Filiais = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Todas_Filiais = New System.Windows.Forms.Label()
        Me.pnlTitulosSaldoZerado = New System.Windows.Forms.Panel()
        Me.cmbTitulosSaldoZerado = New System.Windows.Forms.ComboBox()
        Me.labTitulosSaldoZerado = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Conciliados = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Conciliados = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Conciliados = New System.Windows.Forms.Label()
        Me.pnl_Antecipar_Postergar_CR_CP = New System.Windows.Forms.Panel()
        Me.cmb_Antecipar_Postergar_CR_CP = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Titulos_Exibir = New System.Windows.Forms.Panel()
        Me.cmb_Titulos_Exibir = New System.Windows.Forms.ComboBox()
        Me.lab_Titulos_Exibir = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Cheques = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Cheques = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cheques = New System.Windows.Forms.Label()
        Me.pnl_NrBoletim = New System.Windows.Forms.Panel()
        Me.txt_NrBoletim = New System.Windows.Forms.TextBox()
        Me.lab_NrBoletim = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cheque_Emitido_Extrato_Conta_Corrente = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Cheque_Extrato_Conta_Corrente = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cheque_Extrato_Conta_Corrente = New System.Windows.Forms.Label()
        Me.pnl_Boletos = New System.Windows.Forms.Panel()
        Me.cmb_Boletos = New System.Windows.Forms.ComboBox()
        Me.lab_Boletos = New System.Windows.Forms.Label()
        Me.pnl_Exibir_Adiantamentos = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Adiantamentos = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Adiantamentos = New System.Windows.Forms.Label()
        Me.X_Agrupar_Adiantamentos = New System.Windows.Forms.CheckBox()
        Me.pnl_Filtra_Empresa_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.cmb_Filtra_Empresa_Conta_Corrente = New System.Windows.Forms.ComboBox()
        Me.lab_Filtra_Empresa_Conta_Corrente = New System.Windows.Forms.Label()
        Me.pnl_Adiantamento_Superior_Zero = New System.Windows.Forms.Panel()
        Me.cmb_Adiantamento_Superior_Zero = New System.Windows.Forms.ComboBox()
        Me.lab_Adiantamento_Superior_Zero = New System.Windows.Forms.Label()
        Me.pnl_Somente_Baixa_Retorno_Boleto = New System.Windows.Forms.Panel()
        Me.cmb_Somente_Baixa_Retorno_Boleto = New System.Windows.Forms.ComboBox()
        Me.lab_Somente_Baixa_Retorno_Boleto = New System.Windows.Forms.Label()
        Me.pnl_Vencimento_Cobranca = New System.Windows.Forms.Panel()
        Me.cmb_Vencimento_Cobranca = New System.Windows.Forms.ComboBox()
        Me.lab_Vencimento_Cobranca = New System.Windows.Forms.Label()
        Me.pnl_Fornecedor_Despesa = New System.Windows.Forms.Panel()
        Me.cmb_Fornecedor_Despesas = New System.Windows.Forms.ComboBox()
        Me.lab_Fornecedor_Despesa = New System.Windows.Forms.Label()
        Me.pnl_Buscar_Ordem_Compra = New System.Windows.Forms.Panel()
        Me.cmb_Buscar_Ordem_Compra = New System.Windows.Forms.ComboBox()
        Me.lab_Buscar_Ordem_Compra = New System.Windows.Forms.Label()
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo = New System.Windows.Forms.Panel()
        Me.cmb_Cheques_Emitidos_Previsao_Fluxo = New System.Windows.Forms.ComboBox()
        Me.lab_Cheques_Emitidos_Previsao_Fluxo = New System.Windows.Forms.Label()
        Me.pnl_Cheques_AReceber_Previsao_Fluxo = New System.Windows.Forms.Panel()
        Me.cmb_Cheques_AReceber_Previsao_Fluxo = New System.Windows.Forms.ComboBox()
        Me.lab_Cheques_AReceber_Previsao_Fluxo = New System.Windows.Forms.Label()
        Me.pnl_Pedidos_Previsao_Fluxo = New System.Windows.Forms.Panel()
        Me.cmb_Pedidos_Previsao_Fluxo = New System.Windows.Forms.ComboBox()
        Me.lab_Pedidos_Previsao_Fluxo = New System.Windows.Forms.Label()
        Me.pnl_Filtro_Fluxo_Caixa_Previsto = New System.Windows.Forms.Panel()
        Me.cmb_Filtro_Fluxo_Caixa_Previsto = New System.Windows.Forms.ComboBox()
        Me.lab_Filtro_Fluxo_Caixa_Previsto = New System.Windows.Forms.Label()
        Me.pnl_Somente_Titulos_Faturas_Agrupadas = New System.Windows.Forms.Panel()
        Me.cmb_Somente_Titulos_Faturas_Agrupadas = New System.Windows.Forms.ComboBox()
        Me.lab_Somente_Titulos_Faturas_Agrupadas = New System.Windows.Forms.Label()
        Me.pnl_Situacao = New System.Windows.Forms.Panel()
        Me.cmb_Situacao = New System.Windows.Forms.ComboBox()
        Me.lab_Situacao = New System.Windows.Forms.Label()
        Me.pnl_NrDocumento = New System.Windows.Forms.Panel()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lab_NrDocumento_Inicial_Final = New System.Windows.Forms.Label()
        Me.pnl_NrCheque = New System.Windows.Forms.Panel()
        Me.txt_NrCheque = New System.Windows.Forms.TextBox()
        Me.lab_NrCheque = New System.Windows.Forms.Label()
        Me.pnl_NrGrau_Inadimplencia = New System.Windows.Forms.Panel()
        Me.txt_NrGrau_Inadimplencia = New System.Windows.Forms.TextBox()
        Me.lab_NrGrau_Inadimplencia = New System.Windows.Forms.Label()
        Me.pnl_Cotacao_Moeda = New System.Windows.Forms.Panel()
        Me.txt_Cotacao_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_Cotacao_Moeda = New System.Windows.Forms.Label()
        Me.pnl_Pr_Multa = New System.Windows.Forms.Panel()
        Me.txt_Pr_Multa = New System.Windows.Forms.TextBox()
        Me.lab_Pr_Multa = New System.Windows.Forms.Label()
        Me.pnl_Pr_Juros = New System.Windows.Forms.Panel()
        Me.txt_Pr_Juros = New System.Windows.Forms.TextBox()
        Me.lab_Pr_Juros = New System.Windows.Forms.Label()
        Me.pnl_Convenio_Empresa = New System.Windows.Forms.Panel()
        Me.lbl_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.btn_Convenio_Empresa = New System.Windows.Forms.Button()
        Me.lab_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.txt_Convenio_Empresa = New System.Windows.Forms.TextBox()
        Me.pnl_Conta_Gerencial = New System.Windows.Forms.Panel()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lab_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.lab_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.pnl_Portador = New System.Windows.Forms.Panel()
        Me.txt_Portador = New System.Windows.Forms.TextBox()
        Me.lbl_Portador = New System.Windows.Forms.Label()
        Me.btn_Portador = New System.Windows.Forms.Button()
        Me.lab_Portador = New System.Windows.Forms.Label()
        Me.pnl_Convenio_Banco = New System.Windows.Forms.Panel()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.lab_Convenio = New System.Windows.Forms.Label()
        Me.pnl_Cidade = New System.Windows.Forms.Panel()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlCME = New System.Windows.Forms.Panel()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.NaturezaCME = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.pnl_Regiao = New System.Windows.Forms.Panel()
        Me.txt_Regiao = New System.Windows.Forms.TextBox()
        Me.lab_Regiao = New System.Windows.Forms.Label()
        Me.btn_Regiao = New System.Windows.Forms.Button()
        Me.lbl_Regiao = New System.Windows.Forms.Label()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lab_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.pnl_Moeda = New System.Windows.Forms.Panel()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.pnl_Impressora = New System.Windows.Forms.Panel()
        Me.txt_Impressora = New System.Windows.Forms.TextBox()
        Me.lbl_Impressora = New System.Windows.Forms.Label()
        Me.btn_Impressora = New System.Windows.Forms.Button()
        Me.lab_Impressora = New System.Windows.Forms.Label()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.pnl_Servico = New System.Windows.Forms.Panel()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.lab_Servico = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.pnl_Conta_Contabil = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.pnl_Historico = New System.Windows.Forms.Panel()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.pnl_Tipo_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.btn_Tipo_Conta_Corrente = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Conta_Corrente = New System.Windows.Forms.Label()
        Me.lab_Tipo_Conta_Corrente = New System.Windows.Forms.Label()
        Me.txt_Tipo_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.pnl_Conta_Corrente_Saida = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente_Saida = New System.Windows.Forms.TextBox()
        Me.lab_Conta_Corrente_Saida = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Saida = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente_Saida = New System.Windows.Forms.Label()
        Me.pnl_Conta_Corrente = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lab_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.pnl_Carteira_Parcela = New System.Windows.Forms.Panel()
        Me.txt_Carteira_Parcela = New System.Windows.Forms.TextBox()
        Me.lab_Carteira_Parcela = New System.Windows.Forms.Label()
        Me.btn_Carteira_Parcela = New System.Windows.Forms.Button()
        Me.lbl_Carteira_Parcela = New System.Windows.Forms.Label()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtDataPosicao = New System.Windows.Forms.TextBox()
        Me.cmb_Layout = New System.Windows.Forms.ComboBox()
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox()
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.pnl_Cabecalho_Datas = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlData5 = New System.Windows.Forms.Panel()
        Me.btnRmvPanel5 = New System.Windows.Forms.Button()
        Me.cmbData5 = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtDFinal5 = New System.Windows.Forms.TextBox()
        Me.txtDInicial5 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlData3 = New System.Windows.Forms.Panel()
        Me.btnRmvPanel3 = New System.Windows.Forms.Button()
        Me.btnPnlData3 = New System.Windows.Forms.Button()
        Me.cmbData3 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDFinal3 = New System.Windows.Forms.TextBox()
        Me.txtDInicial3 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlData2 = New System.Windows.Forms.Panel()
        Me.btnRmvPanel2 = New System.Windows.Forms.Button()
        Me.btnPnlData2 = New System.Windows.Forms.Button()
        Me.cmbData2 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDFinal2 = New System.Windows.Forms.TextBox()
        Me.txtDInicial2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlData1 = New System.Windows.Forms.Panel()
        Me.btnPnlData1 = New System.Windows.Forms.Button()
        Me.cmb_Data_Filtrar = New System.Windows.Forms.ComboBox()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label()
        Me.pnlData4 = New System.Windows.Forms.Panel()
        Me.btnPnlData4 = New System.Windows.Forms.Button()
        Me.btnRmvPanel4 = New System.Windows.Forms.Button()
        Me.cmbData4 = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtDFinal4 = New System.Windows.Forms.TextBox()
        Me.txtDInicial4 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlExibirDesdobramentoContasAPagar.SuspendLayout()
        Me.pnlExibirProjecoesFinanceiras.SuspendLayout()
        Me.pnlExibirAdiantamentos.SuspendLayout()
        Me.pnlExibirLancamentosDiarios.SuspendLayout()
        Me.pnlExibirTranferenciasEntreContas.SuspendLayout()
        Me.pnl_Tipo_Entidade.SuspendLayout()
        Me.pnl_Exibir_Somente_Adto_Fornecedor.SuspendLayout()
        Me.pnl_Exibir_Somente_Adto_Cliente.SuspendLayout()
        Me.pnl_Exibir_Todas_Filiais.SuspendLayout()
        Me.pnlTitulosSaldoZerado.SuspendLayout()
        Me.pnl_Exibir_Conciliados.SuspendLayout()
        Me.pnl_Antecipar_Postergar_CR_CP.SuspendLayout()
        Me.pnl_Titulos_Exibir.SuspendLayout()
        Me.pnl_Exibir_Cheques.SuspendLayout()
        Me.pnl_NrBoletim.SuspendLayout()
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.SuspendLayout()
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.SuspendLayout()
        Me.pnl_Boletos.SuspendLayout()
        Me.pnl_Exibir_Adiantamentos.SuspendLayout()
        Me.pnl_Filtra_Empresa_Conta_Corrente.SuspendLayout()
        Me.pnl_Adiantamento_Superior_Zero.SuspendLayout()
        Me.pnl_Somente_Baixa_Retorno_Boleto.SuspendLayout()
        Me.pnl_Vencimento_Cobranca.SuspendLayout()
        Me.pnl_Fornecedor_Despesa.SuspendLayout()
        Me.pnl_Buscar_Ordem_Compra.SuspendLayout()
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.SuspendLayout()
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.SuspendLayout()
        Me.pnl_Pedidos_Previsao_Fluxo.SuspendLayout()
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.SuspendLayout()
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.SuspendLayout()
        Me.pnl_Situacao.SuspendLayout()
        Me.pnl_NrDocumento.SuspendLayout()
        Me.pnl_NrCheque.SuspendLayout()
        Me.pnl_NrGrau_Inadimplencia.SuspendLayout()
        Me.pnl_Cotacao_Moeda.SuspendLayout()
        Me.pnl_Pr_Multa.SuspendLayout()
        Me.pnl_Pr_Juros.SuspendLayout()
        Me.pnl_Convenio_Empresa.SuspendLayout()
        Me.pnl_Conta_Gerencial.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_Portador.SuspendLayout()
        Me.pnl_Convenio_Banco.SuspendLayout()
        Me.pnl_Cidade.SuspendLayout()
        Me.pnlCME.SuspendLayout()
        Me.pnl_Regiao.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Moeda.SuspendLayout()
        Me.pnl_Impressora.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_Servico.SuspendLayout()
        Me.pnl_Conta_Contabil.SuspendLayout()
        Me.pnl_Historico.SuspendLayout()
        Me.pnl_Tipo_Conta_Corrente.SuspendLayout()
        Me.pnl_Conta_Corrente_Saida.SuspendLayout()
        Me.pnl_Conta_Corrente.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Carteira_Parcela.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_Cabecalho_Datas.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlData5.SuspendLayout()
        Me.pnlData3.SuspendLayout()
        Me.pnlData2.SuspendLayout()
        Me.pnlData1.SuspendLayout()
        Me.pnlData4.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1181, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir_Programa
        '
        Me.btn_Abrir_Programa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir_Programa.Image = CType(resources.GetObject("btn_Abrir_Programa.Image"), System.Drawing.Image)
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Principal.Controls.Add(Me.pnlExibirDesdobramentoContasAPagar)
        Me.pnl_Principal.Controls.Add(Me.pnlExibirProjecoesFinanceiras)
        Me.pnl_Principal.Controls.Add(Me.pnlExibirAdiantamentos)
        Me.pnl_Principal.Controls.Add(Me.pnlExibirLancamentosDiarios)
        Me.pnl_Principal.Controls.Add(Me.pnlExibirTranferenciasEntreContas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Somente_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Somente_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Todas_Filiais)
        Me.pnl_Principal.Controls.Add(Me.pnlTitulosSaldoZerado)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Conciliados)
        Me.pnl_Principal.Controls.Add(Me.pnl_Antecipar_Postergar_CR_CP)
        Me.pnl_Principal.Controls.Add(Me.pnl_Titulos_Exibir)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Cheques)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrBoletim)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Boletos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Adiantamentos)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtra_Empresa_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Adiantamento_Superior_Zero)
        Me.pnl_Principal.Controls.Add(Me.pnl_Somente_Baixa_Retorno_Boleto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vencimento_Cobranca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Fornecedor_Despesa)
        Me.pnl_Principal.Controls.Add(Me.pnl_Buscar_Ordem_Compra)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cheques_Emitidos_Previsao_Fluxo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cheques_AReceber_Previsao_Fluxo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Pedidos_Previsao_Fluxo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtro_Fluxo_Caixa_Previsto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Somente_Titulos_Faturas_Agrupadas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Situacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrCheque)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrGrau_Inadimplencia)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cotacao_Moeda)
        Me.pnl_Principal.Controls.Add(Me.pnl_Pr_Multa)
        Me.pnl_Principal.Controls.Add(Me.pnl_Pr_Juros)
        Me.pnl_Principal.Controls.Add(Me.pnl_Convenio_Empresa)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Portador)
        Me.pnl_Principal.Controls.Add(Me.pnl_Convenio_Banco)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cidade)
        Me.pnl_Principal.Controls.Add(Me.pnlCME)
        Me.pnl_Principal.Controls.Add(Me.pnl_Regiao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Moeda)
        Me.pnl_Principal.Controls.Add(Me.pnl_Impressora)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Contabil)
        Me.pnl_Principal.Controls.Add(Me.pnl_Historico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Corrente_Saida)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira_Parcela)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho_Datas)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1181, 856)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnlExibirDesdobramentoContasAPagar
        '
        Me.pnlExibirDesdobramentoContasAPagar.Controls.Add(Me.cmbExibirDesdobramentoContasAPagar)
        Me.pnlExibirDesdobramentoContasAPagar.Controls.Add(Me.Label27)
        Me.pnlExibirDesdobramentoContasAPagar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExibirDesdobramentoContasAPagar.Location = New System.Drawing.Point(0, 1901)
        Me.pnlExibirDesdobramentoContasAPagar.Name = "pnlExibirDesdobramentoContasAPagar"
        Me.pnlExibirDesdobramentoContasAPagar.Size = New System.Drawing.Size(1164, 25)
        Me.pnlExibirDesdobramentoContasAPagar.TabIndex = 356
        '
        'cmbExibirDesdobramentoContasAPagar
        '
        Me.cmbExibirDesdobramentoContasAPagar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirDesdobramentoContasAPagar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbExibirDesdobramentoContasAPagar.FormattingEnabled = True
        Me.cmbExibirDesdobramentoContasAPagar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirDesdobramentoContasAPagar.Location = New System.Drawing.Point(272, 2)
        Me.cmbExibirDesdobramentoContasAPagar.Name = "cmbExibirDesdobramentoContasAPagar"
        Me.cmbExibirDesdobramentoContasAPagar.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirDesdobramentoContasAPagar.TabIndex = 64
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(56, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(204, 13)
        Me.Label27.TabIndex = 350
        Me.Label27.Text = "Exibir Desdobramento de Contas a Pagar"
        '
        'pnlExibirProjecoesFinanceiras
        '
        Me.pnlExibirProjecoesFinanceiras.Controls.Add(Me.cmbExibirProjecoesFinanceiras)
        Me.pnlExibirProjecoesFinanceiras.Controls.Add(Me.Label26)
        Me.pnlExibirProjecoesFinanceiras.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExibirProjecoesFinanceiras.Location = New System.Drawing.Point(0, 1876)
        Me.pnlExibirProjecoesFinanceiras.Name = "pnlExibirProjecoesFinanceiras"
        Me.pnlExibirProjecoesFinanceiras.Size = New System.Drawing.Size(1164, 25)
        Me.pnlExibirProjecoesFinanceiras.TabIndex = 355
        '
        'cmbExibirProjecoesFinanceiras
        '
        Me.cmbExibirProjecoesFinanceiras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirProjecoesFinanceiras.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbExibirProjecoesFinanceiras.FormattingEnabled = True
        Me.cmbExibirProjecoesFinanceiras.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirProjecoesFinanceiras.Location = New System.Drawing.Point(272, 3)
        Me.cmbExibirProjecoesFinanceiras.Name = "cmbExibirProjecoesFinanceiras"
        Me.cmbExibirProjecoesFinanceiras.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirProjecoesFinanceiras.TabIndex = 64
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(122, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(138, 13)
        Me.Label26.TabIndex = 350
        Me.Label26.Text = "Exibir projeções financeiras"
        '
        'pnlExibirAdiantamentos
        '
        Me.pnlExibirAdiantamentos.Controls.Add(Me.cmbExibirAdiantamentos)
        Me.pnlExibirAdiantamentos.Controls.Add(Me.lbExibirAdiantamentos)
        Me.pnlExibirAdiantamentos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExibirAdiantamentos.Location = New System.Drawing.Point(0, 1850)
        Me.pnlExibirAdiantamentos.Name = "pnlExibirAdiantamentos"
        Me.pnlExibirAdiantamentos.Size = New System.Drawing.Size(1164, 26)
        Me.pnlExibirAdiantamentos.TabIndex = 354
        '
        'cmbExibirAdiantamentos
        '
        Me.cmbExibirAdiantamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirAdiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbExibirAdiantamentos.FormattingEnabled = True
        Me.cmbExibirAdiantamentos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirAdiantamentos.Location = New System.Drawing.Point(272, 3)
        Me.cmbExibirAdiantamentos.Name = "cmbExibirAdiantamentos"
        Me.cmbExibirAdiantamentos.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirAdiantamentos.TabIndex = 64
        '
        'lbExibirAdiantamentos
        '
        Me.lbExibirAdiantamentos.AutoSize = True
        Me.lbExibirAdiantamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbExibirAdiantamentos.Location = New System.Drawing.Point(153, 6)
        Me.lbExibirAdiantamentos.Name = "lbExibirAdiantamentos"
        Me.lbExibirAdiantamentos.Size = New System.Drawing.Size(107, 13)
        Me.lbExibirAdiantamentos.TabIndex = 350
        Me.lbExibirAdiantamentos.Text = "Exibir adiantamentos"
        '
        'pnlExibirLancamentosDiarios
        '
        Me.pnlExibirLancamentosDiarios.Controls.Add(Me.cmbExibirLancamentosDiarios)
        Me.pnlExibirLancamentosDiarios.Controls.Add(Me.lbExibirLancamentosDiarios)
        Me.pnlExibirLancamentosDiarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExibirLancamentosDiarios.Location = New System.Drawing.Point(0, 1824)
        Me.pnlExibirLancamentosDiarios.Name = "pnlExibirLancamentosDiarios"
        Me.pnlExibirLancamentosDiarios.Size = New System.Drawing.Size(1164, 26)
        Me.pnlExibirLancamentosDiarios.TabIndex = 352
        Me.pnlExibirLancamentosDiarios.Visible = False
        '
        'cmbExibirLancamentosDiarios
        '
        Me.cmbExibirLancamentosDiarios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirLancamentosDiarios.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbExibirLancamentosDiarios.FormattingEnabled = True
        Me.cmbExibirLancamentosDiarios.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirLancamentosDiarios.Location = New System.Drawing.Point(272, 3)
        Me.cmbExibirLancamentosDiarios.Name = "cmbExibirLancamentosDiarios"
        Me.cmbExibirLancamentosDiarios.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirLancamentosDiarios.TabIndex = 64
        Me.cmbExibirLancamentosDiarios.Visible = False
        '
        'lbExibirLancamentosDiarios
        '
        Me.lbExibirLancamentosDiarios.AutoSize = True
        Me.lbExibirLancamentosDiarios.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbExibirLancamentosDiarios.Location = New System.Drawing.Point(126, 6)
        Me.lbExibirLancamentosDiarios.Name = "lbExibirLancamentosDiarios"
        Me.lbExibirLancamentosDiarios.Size = New System.Drawing.Size(134, 13)
        Me.lbExibirLancamentosDiarios.TabIndex = 350
        Me.lbExibirLancamentosDiarios.Text = "Exibir Lançamentos Diários"
        Me.lbExibirLancamentosDiarios.Visible = False
        '
        'pnlExibirTranferenciasEntreContas
        '
        Me.pnlExibirTranferenciasEntreContas.Controls.Add(Me.cmbExibirTransferenciasEntreContas)
        Me.pnlExibirTranferenciasEntreContas.Controls.Add(Me.lbExibirTranferenciasEntreContas)
        Me.pnlExibirTranferenciasEntreContas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlExibirTranferenciasEntreContas.Location = New System.Drawing.Point(0, 1800)
        Me.pnlExibirTranferenciasEntreContas.Name = "pnlExibirTranferenciasEntreContas"
        Me.pnlExibirTranferenciasEntreContas.Size = New System.Drawing.Size(1164, 24)
        Me.pnlExibirTranferenciasEntreContas.TabIndex = 351
        Me.pnlExibirTranferenciasEntreContas.Visible = False
        '
        'cmbExibirTransferenciasEntreContas
        '
        Me.cmbExibirTransferenciasEntreContas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirTransferenciasEntreContas.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbExibirTransferenciasEntreContas.FormattingEnabled = True
        Me.cmbExibirTransferenciasEntreContas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirTransferenciasEntreContas.Location = New System.Drawing.Point(272, 3)
        Me.cmbExibirTransferenciasEntreContas.Name = "cmbExibirTransferenciasEntreContas"
        Me.cmbExibirTransferenciasEntreContas.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirTransferenciasEntreContas.TabIndex = 64
        Me.cmbExibirTransferenciasEntreContas.Visible = False
        '
        'lbExibirTranferenciasEntreContas
        '
        Me.lbExibirTranferenciasEntreContas.AutoSize = True
        Me.lbExibirTranferenciasEntreContas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbExibirTranferenciasEntreContas.Location = New System.Drawing.Point(87, 6)
        Me.lbExibirTranferenciasEntreContas.Name = "lbExibirTranferenciasEntreContas"
        Me.lbExibirTranferenciasEntreContas.Size = New System.Drawing.Size(173, 13)
        Me.lbExibirTranferenciasEntreContas.TabIndex = 350
        Me.lbExibirTranferenciasEntreContas.Text = "Exibir Transferências Entre Contas"
        Me.lbExibirTranferenciasEntreContas.Visible = False
        '
        'pnl_Tipo_Entidade
        '
        Me.pnl_Tipo_Entidade.Controls.Add(Me.cmb_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.Label10)
        Me.pnl_Tipo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Entidade.Location = New System.Drawing.Point(0, 1776)
        Me.pnl_Tipo_Entidade.Name = "pnl_Tipo_Entidade"
        Me.pnl_Tipo_Entidade.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Tipo_Entidade.TabIndex = 336
        '
        'cmb_Tipo_Entidade
        '
        Me.cmb_Tipo_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Tipo_Entidade.FormattingEnabled = True
        Me.cmb_Tipo_Entidade.Items.AddRange(New Object() {"0 - Todos", "1 - Cliente", "2 - Fornecedor", "3 - Funcionário"})
        Me.cmb_Tipo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Tipo_Entidade.Name = "cmb_Tipo_Entidade"
        Me.cmb_Tipo_Entidade.Size = New System.Drawing.Size(86, 21)
        Me.cmb_Tipo_Entidade.TabIndex = 64
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(188, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 350
        Me.Label10.Text = "Tipo Entidade"
        '
        'pnl_Exibir_Somente_Adto_Fornecedor
        '
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Controls.Add(Me.cmb_Transferencia_Cheques)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Controls.Add(Me.lab_Transferencia_Cheques)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Controls.Add(Me.cmb_Exibir_Somente_Adto_Fornecedor)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Controls.Add(Me.Label8)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Location = New System.Drawing.Point(0, 1725)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Name = "pnl_Exibir_Somente_Adto_Fornecedor"
        Me.pnl_Exibir_Somente_Adto_Fornecedor.Size = New System.Drawing.Size(1164, 51)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.TabIndex = 335
        '
        'cmb_Transferencia_Cheques
        '
        Me.cmb_Transferencia_Cheques.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Transferencia_Cheques.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Transferencia_Cheques.FormattingEnabled = True
        Me.cmb_Transferencia_Cheques.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Transferencia_Cheques.Location = New System.Drawing.Point(272, 27)
        Me.cmb_Transferencia_Cheques.Name = "cmb_Transferencia_Cheques"
        Me.cmb_Transferencia_Cheques.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Transferencia_Cheques.TabIndex = 354
        '
        'lab_Transferencia_Cheques
        '
        Me.lab_Transferencia_Cheques.AutoSize = True
        Me.lab_Transferencia_Cheques.Location = New System.Drawing.Point(96, 31)
        Me.lab_Transferencia_Cheques.Name = "lab_Transferencia_Cheques"
        Me.lab_Transferencia_Cheques.Size = New System.Drawing.Size(165, 13)
        Me.lab_Transferencia_Cheques.TabIndex = 353
        Me.lab_Transferencia_Cheques.Text = "Exibir Transferências de Cheques"
        '
        'cmb_Exibir_Somente_Adto_Fornecedor
        '
        Me.cmb_Exibir_Somente_Adto_Fornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Adto_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Somente_Adto_Fornecedor.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Adto_Fornecedor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Adto_Fornecedor.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Somente_Adto_Fornecedor.Name = "cmb_Exibir_Somente_Adto_Fornecedor"
        Me.cmb_Exibir_Somente_Adto_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Adto_Fornecedor.TabIndex = 64
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(28, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(232, 13)
        Me.Label8.TabIndex = 350
        Me.Label8.Text = "Exibir Somente Adiantamento de Fornecedores"
        '
        'pnl_Exibir_Somente_Adto_Cliente
        '
        Me.pnl_Exibir_Somente_Adto_Cliente.Controls.Add(Me.cmb_Exibir_Somente_Adto_Cliente)
        Me.pnl_Exibir_Somente_Adto_Cliente.Controls.Add(Me.Label7)
        Me.pnl_Exibir_Somente_Adto_Cliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Somente_Adto_Cliente.Location = New System.Drawing.Point(0, 1701)
        Me.pnl_Exibir_Somente_Adto_Cliente.Name = "pnl_Exibir_Somente_Adto_Cliente"
        Me.pnl_Exibir_Somente_Adto_Cliente.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Somente_Adto_Cliente.TabIndex = 334
        '
        'cmb_Exibir_Somente_Adto_Cliente
        '
        Me.cmb_Exibir_Somente_Adto_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Adto_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Somente_Adto_Cliente.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Adto_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Adto_Cliente.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Somente_Adto_Cliente.Name = "cmb_Exibir_Somente_Adto_Cliente"
        Me.cmb_Exibir_Somente_Adto_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Adto_Cliente.TabIndex = 64
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(56, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(204, 13)
        Me.Label7.TabIndex = 350
        Me.Label7.Text = "Exibir Somente Adiantamento de Clientes"
        '
        'pnl_Exibir_Todas_Filiais
        '
        Me.pnl_Exibir_Todas_Filiais.Controls.Add(Me.cmb_Exibir_Todas_Filiais)
        Me.pnl_Exibir_Todas_Filiais.Controls.Add(Me.lab_Exibir_Todas_Filiais)
        Me.pnl_Exibir_Todas_Filiais.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Todas_Filiais.Location = New System.Drawing.Point(0, 1677)
        Me.pnl_Exibir_Todas_Filiais.Name = "pnl_Exibir_Todas_Filiais"
        Me.pnl_Exibir_Todas_Filiais.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Todas_Filiais.TabIndex = 333
        '
        'cmb_Exibir_Todas_Filiais
        '
        Me.cmb_Exibir_Todas_Filiais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Todas_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Todas_Filiais.FormattingEnabled = True
        Me.cmb_Exibir_Todas_Filiais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Todas_Filiais.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Todas_Filiais.Name = "cmb_Exibir_Todas_Filiais"
        Me.cmb_Exibir_Todas_Filiais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Todas_Filiais.TabIndex = 64
        '
        'lab_Exibir_Todas_Filiais
        '
        Me.lab_Exibir_Todas_Filiais.AutoSize = True
        Me.lab_Exibir_Todas_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Todas_Filiais.Location = New System.Drawing.Point(72, 6)
        Me.lab_Exibir_Todas_Filiais.Name = "lab_Exibir_Todas_Filiais"
        Me.lab_Exibir_Todas_Filiais.Size = New System.Drawing.Size(188, 13)
        Me.lab_Exibir_Todas_Filiais.TabIndex = 350
        Me.lab_Exibir_Todas_Filiais.Text = "Exibir Lançamentos de Todas as Filiais"
        '
        'pnlTitulosSaldoZerado
        '
        Me.pnlTitulosSaldoZerado.Controls.Add(Me.cmbTitulosSaldoZerado)
        Me.pnlTitulosSaldoZerado.Controls.Add(Me.labTitulosSaldoZerado)
        Me.pnlTitulosSaldoZerado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitulosSaldoZerado.Enabled = False
        Me.pnlTitulosSaldoZerado.Location = New System.Drawing.Point(0, 1653)
        Me.pnlTitulosSaldoZerado.Name = "pnlTitulosSaldoZerado"
        Me.pnlTitulosSaldoZerado.Size = New System.Drawing.Size(1164, 24)
        Me.pnlTitulosSaldoZerado.TabIndex = 332
        '
        'cmbTitulosSaldoZerado
        '
        Me.cmbTitulosSaldoZerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTitulosSaldoZerado.Enabled = False
        Me.cmbTitulosSaldoZerado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbTitulosSaldoZerado.FormattingEnabled = True
        Me.cmbTitulosSaldoZerado.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmbTitulosSaldoZerado.Location = New System.Drawing.Point(272, 3)
        Me.cmbTitulosSaldoZerado.Name = "cmbTitulosSaldoZerado"
        Me.cmbTitulosSaldoZerado.Size = New System.Drawing.Size(60, 21)
        Me.cmbTitulosSaldoZerado.TabIndex = 64
        '
        'labTitulosSaldoZerado
        '
        Me.labTitulosSaldoZerado.AutoSize = True
        Me.labTitulosSaldoZerado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTitulosSaldoZerado.Location = New System.Drawing.Point(105, 6)
        Me.labTitulosSaldoZerado.Name = "labTitulosSaldoZerado"
        Me.labTitulosSaldoZerado.Size = New System.Drawing.Size(155, 13)
        Me.labTitulosSaldoZerado.TabIndex = 350
        Me.labTitulosSaldoZerado.Text = "Exibir Títulos com Saldo Zerado"
        '
        'pnl_Exibir_Conciliados
        '
        Me.pnl_Exibir_Conciliados.Controls.Add(Me.cmb_Exibir_Conciliados)
        Me.pnl_Exibir_Conciliados.Controls.Add(Me.lab_Exibir_Conciliados)
        Me.pnl_Exibir_Conciliados.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Conciliados.Location = New System.Drawing.Point(0, 1629)
        Me.pnl_Exibir_Conciliados.Name = "pnl_Exibir_Conciliados"
        Me.pnl_Exibir_Conciliados.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Exibir_Conciliados.TabIndex = 331
        '
        'cmb_Exibir_Conciliados
        '
        Me.cmb_Exibir_Conciliados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Conciliados.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Exibir_Conciliados.FormattingEnabled = True
        Me.cmb_Exibir_Conciliados.Items.AddRange(New Object() {"Todos", "Somente Conciliados", "Somente Não Conciliados"})
        Me.cmb_Exibir_Conciliados.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Conciliados.Name = "cmb_Exibir_Conciliados"
        Me.cmb_Exibir_Conciliados.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Exibir_Conciliados.TabIndex = 64
        '
        'lab_Exibir_Conciliados
        '
        Me.lab_Exibir_Conciliados.AutoSize = True
        Me.lab_Exibir_Conciliados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Conciliados.Location = New System.Drawing.Point(109, 6)
        Me.lab_Exibir_Conciliados.Name = "lab_Exibir_Conciliados"
        Me.lab_Exibir_Conciliados.Size = New System.Drawing.Size(151, 13)
        Me.lab_Exibir_Conciliados.TabIndex = 350
        Me.lab_Exibir_Conciliados.Text = "Exibição de Títulos Conciliados"
        '
        'pnl_Antecipar_Postergar_CR_CP
        '
        Me.pnl_Antecipar_Postergar_CR_CP.Controls.Add(Me.cmb_Antecipar_Postergar_CR_CP)
        Me.pnl_Antecipar_Postergar_CR_CP.Controls.Add(Me.Label5)
        Me.pnl_Antecipar_Postergar_CR_CP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Antecipar_Postergar_CR_CP.Location = New System.Drawing.Point(0, 1605)
        Me.pnl_Antecipar_Postergar_CR_CP.Name = "pnl_Antecipar_Postergar_CR_CP"
        Me.pnl_Antecipar_Postergar_CR_CP.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Antecipar_Postergar_CR_CP.TabIndex = 330
        '
        'cmb_Antecipar_Postergar_CR_CP
        '
        Me.cmb_Antecipar_Postergar_CR_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Antecipar_Postergar_CR_CP.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Antecipar_Postergar_CR_CP.FormattingEnabled = True
        Me.cmb_Antecipar_Postergar_CR_CP.Items.AddRange(New Object() {"", "Antecipar", "Postergar"})
        Me.cmb_Antecipar_Postergar_CR_CP.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Antecipar_Postergar_CR_CP.Name = "cmb_Antecipar_Postergar_CR_CP"
        Me.cmb_Antecipar_Postergar_CR_CP.Size = New System.Drawing.Size(103, 21)
        Me.cmb_Antecipar_Postergar_CR_CP.TabIndex = 63
        Me.cmb_Antecipar_Postergar_CR_CP.Tag = "tag_Antecipar_Postergar_CR_CP"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(96, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 13)
        Me.Label5.TabIndex = 381
        Me.Label5.Tag = "tag_Antecipar_Postergar_CR_CP"
        Me.Label5.Text = "Títulos Vencidos Final de Semana"
        '
        'pnl_Titulos_Exibir
        '
        Me.pnl_Titulos_Exibir.Controls.Add(Me.cmb_Titulos_Exibir)
        Me.pnl_Titulos_Exibir.Controls.Add(Me.lab_Titulos_Exibir)
        Me.pnl_Titulos_Exibir.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Titulos_Exibir.Location = New System.Drawing.Point(0, 1581)
        Me.pnl_Titulos_Exibir.Name = "pnl_Titulos_Exibir"
        Me.pnl_Titulos_Exibir.Size = New System.Drawing.Size(1164, 24)
        Me.pnl_Titulos_Exibir.TabIndex = 329
        '
        'cmb_Titulos_Exibir
        '
        Me.cmb_Titulos_Exibir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Titulos_Exibir.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Titulos_Exibir.FormattingEnabled = True
        Me.cmb_Titulos_Exibir.Items.AddRange(New Object() {"Todos", "Somente Gerados por NF Compra"})
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
