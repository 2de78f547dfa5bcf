Partial Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoFinanceiroPesquisaTitulosCheques))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.pnlPercentualMultaMensal = New System.Windows.Forms.Panel()
        Me.txt_PrMulta_Mensal = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.pnlPercentualJurosMensal = New System.Windows.Forms.Panel()
        Me.txt_PrJuros_Mensal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnlBaseJurosMultas = New System.Windows.Forms.Panel()
        Me.txt_NrDias_Tolerancia = New System.Windows.Forms.TextBox()
        Me.txt_DtBase_Juros = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlConvenioEmpresa = New System.Windows.Forms.Panel()
        Me.lbl_Convenio_Empresa = New System.Windows.Forms.Label()
        Me.btn_Convenio_Empresa = New System.Windows.Forms.Button()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.txt_Convenio_Empresa = New System.Windows.Forms.TextBox()
        Me.pnlConvenio = New System.Windows.Forms.Panel()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.pnlCarteira = New System.Windows.Forms.Panel()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.pnlFormaPagamento = New System.Windows.Forms.Panel()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlGrupo = New System.Windows.Forms.Panel()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.pnlVendedorPrincipal = New System.Windows.Forms.Panel()
        Me.txtVendedorPrincipal = New System.Windows.Forms.TextBox()
        Me.labelVendedorPrincipal = New System.Windows.Forms.Label()
        Me.btnVendedorPrincipal = New System.Windows.Forms.Button()
        Me.lblVendedorPrincipal = New System.Windows.Forms.Label()
        Me.pnlVendedor = New System.Windows.Forms.Panel()
        Me.txtVendedor = New System.Windows.Forms.TextBox()
        Me.labelVendedor = New System.Windows.Forms.Label()
        Me.btnVendedor = New System.Windows.Forms.Button()
        Me.lblVendedor = New System.Windows.Forms.Label()
        Me.pnlEntidade = New System.Windows.Forms.Panel()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.pnlNossoNumero = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Nosso_Numero_Final = New System.Windows.Forms.TextBox()
        Me.txt_Nosso_Numero_Inicial = New System.Windows.Forms.TextBox()
        Me.pnlNumeroDocumento = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.pnlValor = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.pnlDataEmissao = New System.Windows.Forms.Panel()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnlDataLancamento = New System.Windows.Forms.Panel()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtDtLancamentoFinal = New System.Windows.Forms.TextBox()
        Me.txtDtLancamentoInicial = New System.Windows.Forms.TextBox()
        Me.pnlDataVencimento = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.pnlFilial = New System.Windows.Forms.Panel()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.pnlOperacao = New System.Windows.Forms.Panel()
        Me.txtOperacao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnOperacao = New System.Windows.Forms.Button()
        Me.lblOperacao = New System.Windows.Forms.Label()
        Me.pnlBarraMenu = New System.Windows.Forms.Panel()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Adicionar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.dgvTitulos = New System.Windows.Forms.DataGridView()
        Me.X_ADICIONAR_TITULO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIACAO_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_GEROU_REMESSA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONVENIO_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIAS_ATRASO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NUMERO_NFSE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_RECEBIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_JUROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvCheques = New System.Windows.Forms.DataGridView()
        Me.X_ADICIONAR_CHEQUE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_BOMPARA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIAS_ATRASO_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITUACAO_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS_MENSAL_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_MENSAL_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_JUROS_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTitulosPagar = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIAS_ATRASO_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_PAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_PARCELA_APAGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlFiltros.SuspendLayout()
        Me.pnlPercentualMultaMensal.SuspendLayout()
        Me.pnlPercentualJurosMensal.SuspendLayout()
        Me.pnlBaseJurosMultas.SuspendLayout()
        Me.pnlConvenioEmpresa.SuspendLayout()
        Me.pnlConvenio.SuspendLayout()
        Me.pnlCarteira.SuspendLayout()
        Me.pnlFormaPagamento.SuspendLayout()
        Me.pnlGrupo.SuspendLayout()
        Me.pnlVendedorPrincipal.SuspendLayout()
        Me.pnlVendedor.SuspendLayout()
        Me.pnlEntidade.SuspendLayout()
        Me.pnlNossoNumero.SuspendLayout()
        Me.pnlNumeroDocumento.SuspendLayout()
        Me.pnlValor.SuspendLayout()
        Me.pnlDataEmissao.SuspendLayout()
        Me.pnlDataLancamento.SuspendLayout()
        Me.pnlDataVencimento.SuspendLayout()
        Me.pnlFilial.SuspendLayout()
        Me.pnlOperacao.SuspendLayout()
        Me.pnlBarraMenu.SuspendLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        CType(Me.dgvTitulos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCheques, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTitulosPagar, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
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
        'pnlFiltros
        '
        Me.pnlFiltros.AutoScroll = True
        Me.pnlFiltros.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnlFiltros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiltros.Controls.Add(Me.pnlPercentualMultaMensal)
        Me.pnlFiltros.Controls.Add(Me.pnlPercentualJurosMensal)
        Me.pnlFiltros.Controls.Add(Me.pnlBaseJurosMultas)
        Me.pnlFiltros.Controls.Add(Me.pnlConvenioEmpresa)
        Me.pnlFiltros.Controls.Add(Me.pnlConvenio)
        Me.pnlFiltros.Controls.Add(Me.pnlCarteira)
        Me.pnlFiltros.Controls.Add(Me.pnlFormaPagamento)
        Me.pnlFiltros.Controls.Add(Me.pnlGrupo)
        Me.pnlFiltros.Controls.Add(Me.pnlVendedorPrincipal)
        Me.pnlFiltros.Controls.Add(Me.pnlVendedor)
        Me.pnlFiltros.Controls.Add(Me.pnlEntidade)
        Me.pnlFiltros.Controls.Add(Me.pnlNossoNumero)
        Me.pnlFiltros.Controls.Add(Me.pnlNumeroDocumento)
        Me.pnlFiltros.Controls.Add(Me.pnlValor)
        Me.pnlFiltros.Controls.Add(Me.pnlDataEmissao)
        Me.pnlFiltros.Controls.Add(Me.pnlDataLancamento)
        Me.pnlFiltros.Controls.Add(Me.pnlDataVencimento)
        Me.pnlFiltros.Controls.Add(Me.pnlFilial)
        Me.pnlFiltros.Controls.Add(Me.pnlOperacao)
        Me.pnlFiltros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFiltros.Location = New System.Drawing.Point(0, 25)
        Me.pnlFiltros.Name = "pnlFiltros"
        Me.pnlFiltros.Padding = New System.Windows.Forms.Padding(0, 9, 0, 0)
        Me.pnlFiltros.Size = New System.Drawing.Size(1084, 279)
        Me.pnlFiltros.TabIndex = 1
        '
        'pnlPercentualMultaMensal
        '
        Me.pnlPercentualMultaMensal.Controls.Add(Me.txt_PrMulta_Mensal)
        Me.pnlPercentualMultaMensal.Controls.Add(Me.Label25)
        Me.pnlPercentualMultaMensal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPercentualMultaMensal.Location = New System.Drawing.Point(0, 441)
        Me.pnlPercentualMultaMensal.Name = "pnlPercentualMultaMensal"
        Me.pnlPercentualMultaMensal.Size = New System.Drawing.Size(1065, 24)
        Me.pnlPercentualMultaMensal.TabIndex = 319
        '
        'txt_PrMulta_Mensal
        '
        Me.txt_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta_Mensal.Location = New System.Drawing.Point(153, 2)
        Me.txt_PrMulta_Mensal.Name = "txt_PrMulta_Mensal"
        Me.txt_PrMulta_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta_Mensal.TabIndex = 210
        Me.txt_PrMulta_Mensal.Text = "0,00"
        Me.txt_PrMulta_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(89, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 211
        Me.Label25.Text = "% Multa"
        '
        'pnlPercentualJurosMensal
        '
        Me.pnlPercentualJurosMensal.Controls.Add(Me.txt_PrJuros_Mensal)
        Me.pnlPercentualJurosMensal.Controls.Add(Me.Label18)
        Me.pnlPercentualJurosMensal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPercentualJurosMensal.Location = New System.Drawing.Point(0, 417)
        Me.pnlPercentualJurosMensal.Name = "pnlPercentualJurosMensal"
        Me.pnlPercentualJurosMensal.Size = New System.Drawing.Size(1065, 24)
        Me.pnlPercentualJurosMensal.TabIndex = 318
        '
        'txt_PrJuros_Mensal
        '
        Me.txt_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros_Mensal.Location = New System.Drawing.Point(153, 2)
        Me.txt_PrJuros_Mensal.Name = "txt_PrJuros_Mensal"
        Me.txt_PrJuros_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros_Mensal.TabIndex = 203
        Me.txt_PrJuros_Mensal.Text = "0,00"
        Me.txt_PrJuros_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(53, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 13)
        Me.Label18.TabIndex = 204
        Me.Label18.Text = "% Juros Mensal"
        '
        'pnlBaseJurosMultas
        '
        Me.pnlBaseJurosMultas.Controls.Add(Me.txt_NrDias_Tolerancia)
        Me.pnlBaseJurosMultas.Controls.Add(Me.txt_DtBase_Juros)
        Me.pnlBaseJurosMultas.Controls.Add(Me.Label21)
        Me.pnlBaseJurosMultas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBaseJurosMultas.Location = New System.Drawing.Point(0, 393)
        Me.pnlBaseJurosMultas.Name = "pnlBaseJurosMultas"
        Me.pnlBaseJurosMultas.Size = New System.Drawing.Size(1065, 24)
        Me.pnlBaseJurosMultas.TabIndex = 317
        '
        'txt_NrDias_Tolerancia
        '
        Me.txt_NrDias_Tolerancia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Tolerancia.Location = New System.Drawing.Point(241, 2)
        Me.txt_NrDias_Tolerancia.Name = "txt_NrDias_Tolerancia"
        Me.txt_NrDias_Tolerancia.Size = New System.Drawing.Size(36, 21)
        Me.txt_NrDias_Tolerancia.TabIndex = 203
        Me.txt_NrDias_Tolerancia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtBase_Juros
        '
        Me.txt_DtBase_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBase_Juros.Location = New System.Drawing.Point(153, 2)
        Me.txt_DtBase_Juros.Name = "txt_DtBase_Juros"
        Me.txt_DtBase_Juros.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBase_Juros.TabIndex = 202
        Me.txt_DtBase_Juros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(15, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(121, 13)
        Me.Label21.TabIndex = 204
        Me.Label21.Text = "Data Base Juros / Multa"
        '
        'pnlConvenioEmpresa
        '
        Me.pnlConvenioEmpresa.Controls.Add(Me.lbl_Convenio_Empresa)
        Me.pnlConvenioEmpresa.Controls.Add(Me.btn_Convenio_Empresa)
        Me.pnlConvenioEmpresa.Controls.Add(Me.Label146)
        Me.pnlConvenioEmpresa.Controls.Add(Me.txt_Convenio_Empresa)
        Me.pnlConvenioEmpresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConvenioEmpresa.Location = New System.Drawing.Point(0, 369)
        Me.pnlConvenioEmpresa.Name = "pnlConvenioEmpresa"
        Me.pnlConvenioEmpresa.Size = New System.Drawing.Size(1065, 24)
        Me.pnlConvenioEmpresa.TabIndex = 315
        '
        'lbl_Convenio_Empresa
        '
        Me.lbl_Convenio_Empresa.AutoSize = True
        Me.lbl_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio_Empresa.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Convenio_Empresa.Name = "lbl_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Size = New System.Drawing.Size(117, 13)
        Me.lbl_Convenio_Empresa.TabIndex = 285
        Me.lbl_Convenio_Empresa.Tag = "tag_Convenio_Empresa"
        Me.lbl_Convenio_Empresa.Text = "CONVENIO EMPRESA"
        '
        'btn_Convenio_Empresa
        '
        Me.btn_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio_Empresa.Location = New System.Drawing.Point(215, 1)
        Me.btn_Convenio_Empresa.Name = "btn_Convenio_Empresa"
        Me.btn_Convenio_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio_Empresa.TabIndex = 283
        Me.btn_Convenio_Empresa.TabStop = False
        Me.btn_Convenio_Empresa.Tag = "tag_Convenio"
        Me.btn_Convenio_Empresa.Text = "..."
        Me.btn_Convenio_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio_Empresa.UseVisualStyleBackColor = True
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.Location = New System.Drawing.Point(40, 6)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(96, 13)
        Me.Label146.TabIndex = 284
        Me.Label146.Tag = "tag_Convenio"
        Me.Label146.Text = "Convênio Empresa"
        '
        'txt_Convenio_Empresa
        '
        Me.txt_Convenio_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio_Empresa.Location = New System.Drawing.Point(153, 2)
        Me.txt_Convenio_Empresa.Name = "txt_Convenio_Empresa"
        Me.txt_Convenio_Empresa.Size = New System.Drawing.Size(62, 21)
        Me.txt_Convenio_Empresa.TabIndex = 282
        Me.txt_Convenio_Empresa.Tag = "tag_Convenio"
        Me.txt_Convenio_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlConvenio
        '
        Me.pnlConvenio.Controls.Add(Me.lbl_Convenio)
        Me.pnlConvenio.Controls.Add(Me.btn_Convenio)
        Me.pnlConvenio.Controls.Add(Me.Label31)
        Me.pnlConvenio.Controls.Add(Me.txt_Convenio)
        Me.pnlConvenio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConvenio.Location = New System.Drawing.Point(0, 345)
        Me.pnlConvenio.Name = "pnlConvenio"
        Me.pnlConvenio.Size = New System.Drawing.Size(1065, 24)
        Me.pnlConvenio.TabIndex = 315
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 289
        Me.lbl_Convenio.Tag = "tag_Convenio"
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(215, 1)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 287
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(84, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(52, 13)
        Me.Label31.TabIndex = 288
        Me.Label31.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(153, 2)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(62, 21)
        Me.txt_Convenio.TabIndex = 286
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlCarteira
        '
        Me.pnlCarteira.Controls.Add(Me.lbl_Carteira)
        Me.pnlCarteira.Controls.Add(Me.btn_Carteira)
        Me.pnlCarteira.Controls.Add(Me.Label17)
        Me.pnlCarteira.Controls.Add(Me.txt_Carteira)
        Me.pnlCarteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCarteira.Location = New System.Drawing.Point(0, 321)
        Me.pnlCarteira.Name = "pnlCarteira"
        Me.pnlCarteira.Size = New System.Drawing.Size(1065, 24)
        Me.pnlCarteira.TabIndex = 313
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 191
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(215, 1)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 189
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(90, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 190
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(153, 2)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(62, 21)
        Me.txt_Carteira.TabIndex = 188
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlFormaPagamento
        '
        Me.pnlFormaPagamento.Controls.Add(Me.lbl_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.btn_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.txt_FrPagto)
        Me.pnlFormaPagamento.Controls.Add(Me.Label19)
        Me.pnlFormaPagamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFormaPagamento.Location = New System.Drawing.Point(0, 297)
        Me.pnlFormaPagamento.Name = "pnlFormaPagamento"
        Me.pnlFormaPagamento.Size = New System.Drawing.Size(1065, 24)
        Me.pnlFormaPagamento.TabIndex = 312
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(243, 6)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 187
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(215, 1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 185
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(153, 2)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(62, 21)
        Me.txt_FrPagto.TabIndex = 184
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(42, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 186
        Me.Label19.Text = "Forma Pagamento"
        '
        'pnlGrupo
        '
        Me.pnlGrupo.Controls.Add(Me.txt_Grupo)
        Me.pnlGrupo.Controls.Add(Me.lab_Grupo)
        Me.pnlGrupo.Controls.Add(Me.btn_Grupo)
        Me.pnlGrupo.Controls.Add(Me.lbl_Grupo)
        Me.pnlGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrupo.Location = New System.Drawing.Point(0, 273)
        Me.pnlGrupo.Name = "pnlGrupo"
        Me.pnlGrupo.Size = New System.Drawing.Size(1065, 24)
        Me.pnlGrupo.TabIndex = 311
        Me.pnlGrupo.Visible = False
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(153, 2)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(62, 21)
        Me.txt_Grupo.TabIndex = 180
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(55, 6)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(81, 13)
        Me.lab_Grupo.TabIndex = 182
        Me.lab_Grupo.Text = "Grupo Entidade"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(215, 1)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 181
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 183
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'pnlVendedorPrincipal
        '
        Me.pnlVendedorPrincipal.Controls.Add(Me.txtVendedorPrincipal)
        Me.pnlVendedorPrincipal.Controls.Add(Me.labelVendedorPrincipal)
        Me.pnlVendedorPrincipal.Controls.Add(Me.btnVendedorPrincipal)
        Me.pnlVendedorPrincipal.Controls.Add(Me.lblVendedorPrincipal)
        Me.pnlVendedorPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVendedorPrincipal.Location = New System.Drawing.Point(0, 249)
        Me.pnlVendedorPrincipal.Name = "pnlVendedorPrincipal"
        Me.pnlVendedorPrincipal.Size = New System.Drawing.Size(1065, 24)
        Me.pnlVendedorPrincipal.TabIndex = 309
        Me.pnlVendedorPrincipal.Visible = False
        '
        'txtVendedorPrincipal
        '
        Me.txtVendedorPrincipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedorPrincipal.Location = New System.Drawing.Point(153, 2)
        Me.txtVendedorPrincipal.Name = "txtVendedorPrincipal"
        Me.txtVendedorPrincipal.Size = New System.Drawing.Size(62, 21)
        Me.txtVendedorPrincipal.TabIndex = 298
        Me.txtVendedorPrincipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelVendedorPrincipal
        '
        Me.labelVendedorPrincipal.AutoSize = True
        Me.labelVendedorPrincipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelVendedorPrincipal.Location = New System.Drawing.Point(41, 6)
        Me.labelVendedorPrincipal.Name = "labelVendedorPrincipal"
        Me.labelVendedorPrincipal.Size = New System.Drawing.Size(95, 13)
        Me.labelVendedorPrincipal.TabIndex = 300
        Me.labelVendedorPrincipal.Text = "Vendedor Principal"
        '
        'btnVendedorPrincipal
        '
        Me.btnVendedorPrincipal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedorPrincipal.Location = New System.Drawing.Point(215, 1)
        Me.btnVendedorPrincipal.Name = "btnVendedorPrincipal"
        Me.btnVendedorPrincipal.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedorPrincipal.TabIndex = 299
        Me.btnVendedorPrincipal.Text = "..."
        Me.btnVendedorPrincipal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedorPrincipal.UseVisualStyleBackColor = True
        '
        'lblVendedorPrincipal
        '
        Me.lblVendedorPrincipal.AutoSize = True
        Me.lblVendedorPrincipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedorPrincipal.Location = New System.Drawing.Point(243, 6)
        Me.lblVendedorPrincipal.Name = "lblVendedorPrincipal"
        Me.lblVendedorPrincipal.Size = New System.Drawing.Size(128, 13)
        Me.lblVendedorPrincipal.TabIndex = 301
        Me.lblVendedorPrincipal.Text = "VENDEDOR PRINCIPAL"
        '
        'pnlVendedor
        '
        Me.pnlVendedor.Controls.Add(Me.txtVendedor)
        Me.pnlVendedor.Controls.Add(Me.labelVendedor)
        Me.pnlVendedor.Controls.Add(Me.btnVendedor)
        Me.pnlVendedor.Controls.Add(Me.lblVendedor)
        Me.pnlVendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVendedor.Location = New System.Drawing.Point(0, 225)
        Me.pnlVendedor.Name = "pnlVendedor"
        Me.pnlVendedor.Size = New System.Drawing.Size(1065, 24)
        Me.pnlVendedor.TabIndex = 308
        '
        'txtVendedor
        '
        Me.txtVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVendedor.Location = New System.Drawing.Point(153, 2)
        Me.txtVendedor.Name = "txtVendedor"
        Me.txtVendedor.Size = New System.Drawing.Size(62, 21)
        Me.txtVendedor.TabIndex = 294
        Me.txtVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelVendedor
        '
        Me.labelVendedor.AutoSize = True
        Me.labelVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelVendedor.Location = New System.Drawing.Point(83, 6)
        Me.labelVendedor.Name = "labelVendedor"
        Me.labelVendedor.Size = New System.Drawing.Size(53, 13)
        Me.labelVendedor.TabIndex = 296
        Me.labelVendedor.Text = "Vendedor"
        '
        'btnVendedor
        '
        Me.btnVendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVendedor.Location = New System.Drawing.Point(215, 1)
        Me.btnVendedor.Name = "btnVendedor"
        Me.btnVendedor.Size = New System.Drawing.Size(25, 23)
        Me.btnVendedor.TabIndex = 295
        Me.btnVendedor.Text = "..."
        Me.btnVendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVendedor.UseVisualStyleBackColor = True
        '
        'lblVendedor
        '
        Me.lblVendedor.AutoSize = True
        Me.lblVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVendedor.Location = New System.Drawing.Point(243, 6)
        Me.lblVendedor.Name = "lblVendedor"
        Me.lblVendedor.Size = New System.Drawing.Size(65, 13)
        Me.lblVendedor.TabIndex = 297
        Me.lblVendedor.Text = "VENDEDOR"
        '
        'pnlEntidade
        '
        Me.pnlEntidade.Controls.Add(Me.txt_Entidade)
        Me.pnlEntidade.Controls.Add(Me.Label8)
        Me.pnlEntidade.Controls.Add(Me.btn_Entidade)
        Me.pnlEntidade.Controls.Add(Me.lbl_Entidade)
        Me.pnlEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntidade.Location = New System.Drawing.Point(0, 201)
        Me.pnlEntidade.Name = "pnlEntidade"
        Me.pnlEntidade.Size = New System.Drawing.Size(1065, 24)
        Me.pnlEntidade.TabIndex = 307
        Me.pnlEntidade.Visible = False
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(153, 2)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(62, 21)
        Me.txt_Entidade.TabIndex = 90
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(87, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 92
        Me.Label8.Text = "Entidade"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(215, 1)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 91
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 93
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'pnlNossoNumero
        '
        Me.pnlNossoNumero.Controls.Add(Me.Label16)
        Me.pnlNossoNumero.Controls.Add(Me.Label6)
        Me.pnlNossoNumero.Controls.Add(Me.txt_Nosso_Numero_Final)
        Me.pnlNossoNumero.Controls.Add(Me.txt_Nosso_Numero_Inicial)
        Me.pnlNossoNumero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNossoNumero.Location = New System.Drawing.Point(0, 177)
        Me.pnlNossoNumero.Name = "pnlNossoNumero"
        Me.pnlNossoNumero.Size = New System.Drawing.Size(1065, 24)
        Me.pnlNossoNumero.TabIndex = 306
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(60, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(76, 13)
        Me.Label16.TabIndex = 201
        Me.Label16.Text = "Nosso Número"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(244, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 202
        Me.Label6.Text = "à"
        '
        'txt_Nosso_Numero_Final
        '
        Me.txt_Nosso_Numero_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nosso_Numero_Final.Location = New System.Drawing.Point(260, 2)
        Me.txt_Nosso_Numero_Final.Name = "txt_Nosso_Numero_Final"
        Me.txt_Nosso_Numero_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nosso_Numero_Final.TabIndex = 200
        Me.txt_Nosso_Numero_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Nosso_Numero_Inicial
        '
        Me.txt_Nosso_Numero_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nosso_Numero_Inicial.Location = New System.Drawing.Point(153, 2)
        Me.txt_Nosso_Numero_Inicial.Name = "txt_Nosso_Numero_Inicial"
        Me.txt_Nosso_Numero_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nosso_Numero_Inicial.TabIndex = 199
        Me.txt_Nosso_Numero_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlNumeroDocumento
        '
        Me.pnlNumeroDocumento.Controls.Add(Me.Label5)
        Me.pnlNumeroDocumento.Controls.Add(Me.Label3)
        Me.pnlNumeroDocumento.Controls.Add(Me.txt_NrDocumento_Final)
        Me.pnlNumeroDocumento.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.pnlNumeroDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNumeroDocumento.Location = New System.Drawing.Point(0, 153)
        Me.pnlNumeroDocumento.Name = "pnlNumeroDocumento"
        Me.pnlNumeroDocumento.Size = New System.Drawing.Size(1065, 24)
        Me.pnlNumeroDocumento.TabIndex = 305
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(35, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "Número Documento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(244, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "à"
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(260, 2)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 95
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(153, 2)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 94
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlValor
        '
        Me.pnlValor.Controls.Add(Me.Label2)
        Me.pnlValor.Controls.Add(Me.Label1)
        Me.pnlValor.Controls.Add(Me.txt_VlFinal)
        Me.pnlValor.Controls.Add(Me.txt_VlInicial)
        Me.pnlValor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlValor.Location = New System.Drawing.Point(0, 129)
        Me.pnlValor.Name = "pnlValor"
        Me.pnlValor.Size = New System.Drawing.Size(1065, 24)
        Me.pnlValor.TabIndex = 304
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(90, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Valor de"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(244, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "à"
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(260, 2)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 60
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(153, 2)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 59
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlDataEmissao
        '
        Me.pnlDataEmissao.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.pnlDataEmissao.Controls.Add(Me.txt_DtEmissao_Final)
        Me.pnlDataEmissao.Controls.Add(Me.Label12)
        Me.pnlDataEmissao.Controls.Add(Me.Label13)
        Me.pnlDataEmissao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataEmissao.Location = New System.Drawing.Point(0, 105)
        Me.pnlDataEmissao.Name = "pnlDataEmissao"
        Me.pnlDataEmissao.Size = New System.Drawing.Size(1065, 24)
        Me.pnlDataEmissao.TabIndex = 302
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(153, 2)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 195
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(260, 2)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 196
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(244, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 198
        Me.Label12.Text = "à"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(50, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 197
        Me.Label13.Text = "Data Emissão de"
        '
        'pnlDataLancamento
        '
        Me.pnlDataLancamento.Controls.Add(Me.Label32)
        Me.pnlDataLancamento.Controls.Add(Me.Label33)
        Me.pnlDataLancamento.Controls.Add(Me.txtDtLancamentoFinal)
        Me.pnlDataLancamento.Controls.Add(Me.txtDtLancamentoInicial)
        Me.pnlDataLancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataLancamento.Location = New System.Drawing.Point(0, 81)
        Me.pnlDataLancamento.Name = "pnlDataLancamento"
        Me.pnlDataLancamento.Size = New System.Drawing.Size(1065, 24)
        Me.pnlDataLancamento.TabIndex = 301
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(56, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 13)
        Me.Label32.TabIndex = 292
        Me.Label32.Text = "Lançamento de"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(244, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(13, 13)
        Me.Label33.TabIndex = 293
        Me.Label33.Text = "à"
        '
        'txtDtLancamentoFinal
        '
        Me.txtDtLancamentoFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtLancamentoFinal.Location = New System.Drawing.Point(260, 2)
        Me.txtDtLancamentoFinal.Name = "txtDtLancamentoFinal"
        Me.txtDtLancamentoFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDtLancamentoFinal.TabIndex = 291
        Me.txtDtLancamentoFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDtLancamentoInicial
        '
        Me.txtDtLancamentoInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtLancamentoInicial.Location = New System.Drawing.Point(153, 2)
        Me.txtDtLancamentoInicial.Name = "txtDtLancamentoInicial"
        Me.txtDtLancamentoInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDtLancamentoInicial.TabIndex = 290
        Me.txtDtLancamentoInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlDataVencimento
        '
        Me.pnlDataVencimento.Controls.Add(Me.Label14)
        Me.pnlDataVencimento.Controls.Add(Me.Label15)
        Me.pnlDataVencimento.Controls.Add(Me.txt_DtFinal)
        Me.pnlDataVencimento.Controls.Add(Me.txt_DtInicial)
        Me.pnlDataVencimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataVencimento.Location = New System.Drawing.Point(0, 57)
        Me.pnlDataVencimento.Name = "pnlDataVencimento"
        Me.pnlDataVencimento.Size = New System.Drawing.Size(1065, 24)
        Me.pnlDataVencimento.TabIndex = 300
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(59, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 57
        Me.Label14.Text = "Vencimento de"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(244, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "à"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(260, 2)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 56
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(153, 2)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 55
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlFilial
        '
        Me.pnlFilial.Controls.Add(Me.txt_Filial)
        Me.pnlFilial.Controls.Add(Me.Label4)
        Me.pnlFilial.Controls.Add(Me.btn_Filial)
        Me.pnlFilial.Controls.Add(Me.lbl_Filial)
        Me.pnlFilial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilial.Location = New System.Drawing.Point(0, 33)
        Me.pnlFilial.Name = "pnlFilial"
        Me.pnlFilial.Size = New System.Drawing.Size(1065, 24)
        Me.pnlFilial.TabIndex = 299
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(153, 2)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(62, 21)
        Me.txt_Filial.TabIndex = 88
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(109, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(215, 1)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 89
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(243, 6)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(160, 13)
        Me.lbl_Filial.TabIndex = 91
        Me.lbl_Filial.Text = "FILIAL"
        '
        'pnlOperacao
        '
        Me.pnlOperacao.Controls.Add(Me.txtOperacao)
        Me.pnlOperacao.Controls.Add(Me.Label7)
        Me.pnlOperacao.Controls.Add(Me.btnOperacao)
        Me.pnlOperacao.Controls.Add(Me.lblOperacao)
        Me.pnlOperacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOperacao.Location = New System.Drawing.Point(0, 9)
        Me.pnlOperacao.Name = "pnlOperacao"
        Me.pnlOperacao.Size = New System.Drawing.Size(1065, 24)
        Me.pnlOperacao.TabIndex = 320
        '
        'txtOperacao
        '
        Me.txtOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacao.Location = New System.Drawing.Point(153, 2)
        Me.txtOperacao.Name = "txtOperacao"
        Me.txtOperacao.Size = New System.Drawing.Size(62, 21)
        Me.txtOperacao.TabIndex = 92
        Me.txtOperacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(75, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "Operação"
        '
        'btnOperacao
        '
        Me.btnOperacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacao.Location = New System.Drawing.Point(215, 1)
        Me.btnOperacao.Name = "btnOperacao"
        Me.btnOperacao.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacao.TabIndex = 93
        Me.btnOperacao.TabStop = False
        Me.btnOperacao.Text = "..."
        Me.btnOperacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacao.UseVisualStyleBackColor = True
        '
        'lblOperacao
        '
        Me.lblOperacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacao.Location = New System.Drawing.Point(243, 6)
        Me.lblOperacao.Name = "lblOperacao"
        Me.lblOperacao.Size = New System.Drawing.Size(160, 13)
        Me.lblOperacao.TabIndex = 95
        Me.lblOperacao.Text = "Operação"
        '
        'pnlBarraMenu
        '
        Me.pnlBarraMenu.AutoSize = True
        Me.pnlBarraMenu.Controls.Add(Me.nav_Bar)
        Me.pnlBarraMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBarraMenu.Location = New System.Drawing.Point(0, 0)
        Me.pnlBarraMenu.Name = "pnlBarraMenu"
        Me.pnlBarraMenu.Size = New System.Drawing.Size(1084, 25)
        Me.pnlBarraMenu.TabIndex = 109
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.ToolStripLabel1
        Me.nav_Bar.DeleteItem = Me.BindingNavigatorMoveFirstItem
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Adicionar, Me.ToolStripSeparator8, Me.btn_Ajuda, Me.btn_Informacao, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.btn_Todos, Me.btn_Nenhum})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1084, 25)
        Me.nav_Bar.TabIndex = 2
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
        Me.ToolStripLabel1.ToolTipText = "Total number de items"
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
        'btn_Adicionar
        '
        Me.btn_Adicionar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Adicionar.Image = CType(resources.GetObject("btn_Adicionar.Image"), System.Drawing.Image)
        Me.btn_Adicionar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Adicionar.Name = "btn_Adicionar"
        Me.btn_Adicionar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Adicionar.ToolTipText = "Adicionar Títulos/Cheques ao Acerto Financeiro"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.ToolTipText = "Informação"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Marcar Todos os Titulos/Cheques"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Títulos/Cheques"
        '
        'dgvTitulos
        '
        Me.dgvTitulos.AllowUserToAddRows = False
        Me.dgvTitulos.AllowUserToDeleteRows = False
        Me.dgvTitulos.AllowUserToOrderColumns = True
        Me.dgvTitulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvTitulos.BackgroundColor = System.Drawing.Color.White
        Me.dgvTitulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ADICIONAR_TITULO, Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.DS_ABREVIACAO_CARTEIRA, Me.DS_CARTEIRA, Me.DS_CARTEIRA_PARCELA, Me.DS_FORMA_PAGAMENTO, Me.DS_ESPECIE, Me.DS_GEROU_REMESSA, Me.CD_CONVENIO_PARCELA, Me.NR_NOSSO_NUMERO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_DIAS_ATRASO, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_PARCELAS, Me.NR_DOCUMENTO, Me.NR_NUMERO_NFSE, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.DS_FANTASIA, Me.DS_PORTADOR, Me.DS_OBS, Me.DS_REFERENTE, Me.DS_SITUACAO, Me.VL_RECEBIDO, Me.VL_DESCONTO, Me.VL_JURO, Me.VL_MULTA, Me.VL_SALDO, Me.VL_JUROS_MENSAL, Me.VL_MULTA_MENSAL, Me.VL_SALDO_JUROS, Me.VL_OUTROS_ACRESCIMOS_CR, Me.VL_OUTRAS_DEDUCOES_CR, Me.CD_ID_PARCELA, Me.VL_JUROS_CALCULADO_BAIXA_TITULOS, Me.VL_MULTA_CALCULADO_BAIXA_TITULOS})
        Me.dgvTitulos.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvTitulos.Location = New System.Drawing.Point(0, 304)
        Me.dgvTitulos.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvTitulos.Name = "dgvTitulos"
        Me.dgvTitulos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvTitulos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTitulos.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTitulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTitulos.Size = New System.Drawing.Size(1084, 111)
        Me.dgvTitulos.TabIndex = 110
        '
        'X_ADICIONAR_TITULO
        '
        Me.X_ADICIONAR_TITULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ADICIONAR_TITULO.DataPropertyName = "X_ADICIONAR_TITULO"
        Me.X_ADICIONAR_TITULO.HeaderText = "Selecionar"
        Me.X_ADICIONAR_TITULO.Name = "X_ADICIONAR_TITULO"
        Me.X_ADICIONAR_TITULO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_ADICIONAR_TITULO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_ADICIONAR_TITULO.Width = 70
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 56
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 35
        '
        'DS_ABREVIACAO_CARTEIRA
        '
        Me.DS_ABREVIACAO_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIACAO_CARTEIRA.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ABREVIACAO_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_ABREVIACAO_CARTEIRA.HeaderText = "CT"
        Me.DS_ABREVIACAO_CARTEIRA.Name = "DS_ABREVIACAO_CARTEIRA"
        Me.DS_ABREVIACAO_CARTEIRA.ReadOnly = True
        Me.DS_ABREVIACAO_CARTEIRA.ToolTipText = "Carteira"
        Me.DS_ABREVIACAO_CARTEIRA.Width = 30
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        Me.DS_CARTEIRA.ReadOnly = True
        Me.DS_CARTEIRA.Width = 80
        '
        'DS_CARTEIRA_PARCELA
        '
        Me.DS_CARTEIRA_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_PARCELA.DataPropertyName = "DS_CARTEIRA_PARCELA"
        Me.DS_CARTEIRA_PARCELA.HeaderText = "Carteira Parcela"
        Me.DS_CARTEIRA_PARCELA.Name = "DS_CARTEIRA_PARCELA"
        Me.DS_CARTEIRA_PARCELA.ReadOnly = True
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ESPECIE.HeaderText = "Espécie"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        Me.DS_ESPECIE.ToolTipText = "Espécie Título"
        Me.DS_ESPECIE.Width = 50
        '
        'DS_GEROU_REMESSA
        '
        Me.DS_GEROU_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_GEROU_REMESSA.DataPropertyName = "DS_GEROU_REMESSA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_GEROU_REMESSA.DefaultCellStyle = DataGridViewCellStyle6
        Me.DS_GEROU_REMESSA.HeaderText = "GR"
        Me.DS_GEROU_REMESSA.Name = "DS_GEROU_REMESSA"
        Me.DS_GEROU_REMESSA.ReadOnly = True
        Me.DS_GEROU_REMESSA.ToolTipText = "Gerou Remessa [S-Sim  /  N-Não]"
        Me.DS_GEROU_REMESSA.Width = 30
        '
        'CD_CONVENIO_PARCELA
        '
        Me.CD_CONVENIO_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONVENIO_PARCELA.DataPropertyName = "CD_CONVENIO_PARCELA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONVENIO_PARCELA.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_CONVENIO_PARCELA.HeaderText = "Convênio"
        Me.CD_CONVENIO_PARCELA.Name = "CD_CONVENIO_PARCELA"
        Me.CD_CONVENIO_PARCELA.ReadOnly = True
        Me.CD_CONVENIO_PARCELA.Width = 60
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        Me.NR_NOSSO_NUMERO.Width = 85
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.Format = "dd/MM/yyyy"
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle11
        Me.DT_EMISSAO.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_EMISSAO.Width = 70
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "dd/MM/yyyy"
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle12
        Me.DT_VENCIMENTO.HeaderText = "Dt. Vecto"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_VENCIMENTO.Width = 70
        '
        'NR_DIAS_ATRASO
        '
        Me.NR_DIAS_ATRASO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ATRASO.DataPropertyName = "NR_DIAS_ATRASO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ATRASO.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_DIAS_ATRASO.HeaderText = "Atraso"
        Me.NR_DIAS_ATRASO.Name = "NR_DIAS_ATRASO"
        Me.NR_DIAS_ATRASO.ReadOnly = True
        Me.NR_DIAS_ATRASO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NR_DIAS_ATRASO.ToolTipText = "Dias de Atraso"
        Me.NR_DIAS_ATRASO.Width = 46
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_PARCELA.HeaderText = "Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.ToolTipText = "Valor da Parcela"
        Me.VL_PARCELA.Width = 80
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle15
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.ToolTipText = "Número da Parcela"
        Me.NR_PARCELA.Width = 30
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle17
        Me.NR_PARCELAS.HeaderText = "PRS"
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.ReadOnly = True
        Me.NR_PARCELAS.ToolTipText = "Total de Parcelas"
        Me.NR_PARCELAS.Width = 35
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle18
        Me.NR_DOCUMENTO.HeaderText = "Doc."
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.ToolTipText = "Número do Documento"
        Me.NR_DOCUMENTO.Width = 50
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NUMERO_NFSE.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_NUMERO_NFSE.HeaderText = "Doc. NFS-e"
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.ReadOnly = True
        Me.NR_NUMERO_NFSE.Width = 85
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 40
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.MinimumWidth = 150
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'DS_FANTASIA
        '
        Me.DS_FANTASIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA.HeaderText = "Fantasia"
        Me.DS_FANTASIA.Name = "DS_FANTASIA"
        Me.DS_FANTASIA.ReadOnly = True
        Me.DS_FANTASIA.Width = 150
        '
        'DS_PORTADOR
        '
        Me.DS_PORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PORTADOR.DataPropertyName = "DS_PORTADOR"
        Me.DS_PORTADOR.HeaderText = "Portador"
        Me.DS_PORTADOR.Name = "DS_PORTADOR"
        Me.DS_PORTADOR.ReadOnly = True
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.ReadOnly = True
        Me.DS_OBS.Width = 200
        '
        'DS_REFERENTE
        '
        Me.DS_REFERENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_REFERENTE.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE.HeaderText = "Referente"
        Me.DS_REFERENTE.Name = "DS_REFERENTE"
        Me.DS_REFERENTE.ReadOnly = True
        Me.DS_REFERENTE.Width = 200
        '
        'DS_SITUACAO
        '
        Me.DS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SITUACAO.DataPropertyName = "DS_SITUACAO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_SITUACAO.DefaultCellStyle = DataGridViewCellStyle21
        Me.DS_SITUACAO.HeaderText = "Sit."
        Me.DS_SITUACAO.Name = "DS_SITUACAO"
        Me.DS_SITUACAO.ReadOnly = True
        Me.DS_SITUACAO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_SITUACAO.Width = 35
        '
        'VL_RECEBIDO
        '
        Me.VL_RECEBIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_RECEBIDO.DataPropertyName = "VL_RECEBIDO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.VL_RECEBIDO.DefaultCellStyle = DataGridViewCellStyle23
        Me.VL_RECEBIDO.HeaderText = "Vl. Recebido"
        Me.VL_RECEBIDO.Name = "VL_RECEBIDO"
        Me.VL_RECEBIDO.ReadOnly = True
        Me.VL_RECEBIDO.Width = 90
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N2"
        DataGridViewCellStyle24.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle24
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 75
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N2"
        DataGridViewCellStyle25.NullValue = "0"
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle25
        Me.VL_JURO.HeaderText = "Vl. Juros Rec"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.ReadOnly = True
        Me.VL_JURO.Width = 75
        '
        'VL_MULTA
        '
        Me.VL_MULTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.NullValue = "0,00"
        Me.VL_MULTA.DefaultCellStyle = DataGridViewCellStyle26
        Me.VL_MULTA.HeaderText = "Vl. Multa Rec"
        Me.VL_MULTA.Name = "VL_MULTA"
        Me.VL_MULTA.ReadOnly = True
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle27
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'VL_JUROS_MENSAL
        '
        Me.VL_JUROS_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS_MENSAL.DataPropertyName = "VL_JUROS_MENSAL"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "N2"
        DataGridViewCellStyle28.NullValue = "0"
        Me.VL_JUROS_MENSAL.DefaultCellStyle = DataGridViewCellStyle28
        Me.VL_JUROS_MENSAL.HeaderText = "Vl. Juros"
        Me.VL_JUROS_MENSAL.Name = "VL_JUROS_MENSAL"
        Me.VL_JUROS_MENSAL.ReadOnly = True
        Me.VL_JUROS_MENSAL.Visible = False
        Me.VL_JUROS_MENSAL.Width = 75
        '
        'VL_MULTA_MENSAL
        '
        Me.VL_MULTA_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_MENSAL.DataPropertyName = "VL_MULTA_MENSAL"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.Format = "N2"
        DataGridViewCellStyle29.NullValue = "0"
        Me.VL_MULTA_MENSAL.DefaultCellStyle = DataGridViewCellStyle29
        Me.VL_MULTA_MENSAL.HeaderText = "Vl. Multa"
        Me.VL_MULTA_MENSAL.Name = "VL_MULTA_MENSAL"
        Me.VL_MULTA_MENSAL.ReadOnly = True
        Me.VL_MULTA_MENSAL.Visible = False
        Me.VL_MULTA_MENSAL.Width = 75
        '
        'VL_SALDO_JUROS
        '
        Me.VL_SALDO_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_JUROS.DataPropertyName = "VL_SALDO_JUROS"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N2"
        DataGridViewCellStyle30.NullValue = "0"
        Me.VL_SALDO_JUROS.DefaultCellStyle = DataGridViewCellStyle30
        Me.VL_SALDO_JUROS.HeaderText = "Vl. Saldo Total"
        Me.VL_SALDO_JUROS.Name = "VL_SALDO_JUROS"
        Me.VL_SALDO_JUROS.ReadOnly = True
        Me.VL_SALDO_JUROS.Visible = False
        '
        'VL_OUTROS_ACRESCIMOS_CR
        '
        Me.VL_OUTROS_ACRESCIMOS_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTROS_ACRESCIMOS_CR.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CR"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "N2"
        Me.VL_OUTROS_ACRESCIMOS_CR.DefaultCellStyle = DataGridViewCellStyle31
        Me.VL_OUTROS_ACRESCIMOS_CR.HeaderText = "Vl. Outros Acrésc."
        Me.VL_OUTROS_ACRESCIMOS_CR.Name = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.ReadOnly = True
        '
        'VL_OUTRAS_DEDUCOES_CR
        '
        Me.VL_OUTRAS_DEDUCOES_CR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS_DEDUCOES_CR.DataPropertyName = "VL_OUTRAS_DEDUCOES_CR"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "N2"
        Me.VL_OUTRAS_DEDUCOES_CR.DefaultCellStyle = DataGridViewCellStyle32
        Me.VL_OUTRAS_DEDUCOES_CR.HeaderText = "Vl. Outras Deduções"
        Me.VL_OUTRAS_DEDUCOES_CR.Name = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.ReadOnly = True
        Me.VL_OUTRAS_DEDUCOES_CR.Width = 130
        '
        'CD_ID_PARCELA
        '
        Me.CD_ID_PARCELA.DataPropertyName = "CD_ID_PARCELA"
        Me.CD_ID_PARCELA.HeaderText = "CD_ID_PARCELA"
        Me.CD_ID_PARCELA.Name = "CD_ID_PARCELA"
        Me.CD_ID_PARCELA.ReadOnly = True
        Me.CD_ID_PARCELA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ID_PARCELA.Visible = False
        Me.CD_ID_PARCELA.Width = 114
        '
        'VL_JUROS_CALCULADO_BAIXA_TITULOS
        '
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.DataPropertyName = "VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.HeaderText = "VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.Name = "VL_JUROS_CALCULADO_BAIXA_TITULOS"
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.ReadOnly = True
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.Visible = False
        Me.VL_JUROS_CALCULADO_BAIXA_TITULOS.Width = 232
        '
        'VL_MULTA_CALCULADO_BAIXA_TITULOS
        '
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.DataPropertyName = "VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.HeaderText = "VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.Name = "VL_MULTA_CALCULADO_BAIXA_TITULOS"
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.ReadOnly = True
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.Visible = False
        Me.VL_MULTA_CALCULADO_BAIXA_TITULOS.Width = 232
        '
        'dgvCheques
        '
        Me.dgvCheques.AllowUserToAddRows = False
        Me.dgvCheques.AllowUserToDeleteRows = False
        Me.dgvCheques.AllowUserToOrderColumns = True
        Me.dgvCheques.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvCheques.BackgroundColor = System.Drawing.Color.White
        Me.dgvCheques.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ADICIONAR_CHEQUE, Me.CD_LANCAMENTO_CHEQUE, Me.CD_FILIAL_CHEQUE, Me.DS_ABREVIACAO_CARTEIRA_CHEQUE, Me.DS_CARTEIRA_CHEQUE, Me.DT_EMISSAO_CHEQUE, Me.DT_BOMPARA, Me.NR_DIAS_ATRASO_CHEQUE, Me.NR_DOCUMENTO_CHEQUE, Me.CD_CLIENTE_CHEQUE, Me.DS_CLIENTE_CHEQUE, Me.DS_FANTASIA_CHEQUE, Me.DS_OBS_CHEQUE, Me.DS_SITUACAO_CHEQUE, Me.VL_CHEQUE, Me.VL_JUROS_MENSAL_CHEQUE, Me.VL_MULTA_MENSAL_CHEQUE, Me.VL_SALDO_JUROS_CHEQUE})
        Me.dgvCheques.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvCheques.Location = New System.Drawing.Point(0, 415)
        Me.dgvCheques.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvCheques.Name = "dgvCheques"
        Me.dgvCheques.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvCheques.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCheques.RowsDefaultCellStyle = DataGridViewCellStyle33
        Me.dgvCheques.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCheques.Size = New System.Drawing.Size(1084, 99)
        Me.dgvCheques.TabIndex = 113
        '
        'X_ADICIONAR_CHEQUE
        '
        Me.X_ADICIONAR_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ADICIONAR_CHEQUE.DataPropertyName = "X_ADICIONAR_CHEQUE"
        Me.X_ADICIONAR_CHEQUE.HeaderText = "Selecionar"
        Me.X_ADICIONAR_CHEQUE.Name = "X_ADICIONAR_CHEQUE"
        Me.X_ADICIONAR_CHEQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.X_ADICIONAR_CHEQUE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_ADICIONAR_CHEQUE.Width = 70
        '
        'CD_LANCAMENTO_CHEQUE
        '
        Me.CD_LANCAMENTO_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_CHEQUE.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO_CHEQUE.DefaultCellStyle = DataGridViewCellStyle34
        Me.CD_LANCAMENTO_CHEQUE.HeaderText = "Cód."
        Me.CD_LANCAMENTO_CHEQUE.Name = "CD_LANCAMENTO_CHEQUE"
        Me.CD_LANCAMENTO_CHEQUE.ReadOnly = True
        Me.CD_LANCAMENTO_CHEQUE.Width = 56
        '
        'CD_FILIAL_CHEQUE
        '
        Me.CD_FILIAL_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_CHEQUE.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_CHEQUE.DefaultCellStyle = DataGridViewCellStyle35
        Me.CD_FILIAL_CHEQUE.HeaderText = "Filial"
        Me.CD_FILIAL_CHEQUE.Name = "CD_FILIAL_CHEQUE"
        Me.CD_FILIAL_CHEQUE.ReadOnly = True
        Me.CD_FILIAL_CHEQUE.Width = 35
        '
        'DS_ABREVIACAO_CARTEIRA_CHEQUE
        '
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.DefaultCellStyle = DataGridViewCellStyle36
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.HeaderText = "CT"
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.Name = "DS_ABREVIACAO_CARTEIRA_CHEQUE"
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.ReadOnly = True
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.ToolTipText = "Carteira"
        Me.DS_ABREVIACAO_CARTEIRA_CHEQUE.Width = 30
        '
        'DS_CARTEIRA_CHEQUE
        '
        Me.DS_CARTEIRA_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_CHEQUE.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_CHEQUE.HeaderText = "Carteira"
        Me.DS_CARTEIRA_CHEQUE.Name = "DS_CARTEIRA_CHEQUE"
        Me.DS_CARTEIRA_CHEQUE.ReadOnly = True
        Me.DS_CARTEIRA_CHEQUE.Width = 80
        '
        'DT_EMISSAO_CHEQUE
        '
        Me.DT_EMISSAO_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_CHEQUE.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle37.Format = "dd/MM/yyyy"
        Me.DT_EMISSAO_CHEQUE.DefaultCellStyle = DataGridViewCellStyle37
        Me.DT_EMISSAO_CHEQUE.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_CHEQUE.Name = "DT_EMISSAO_CHEQUE"
        Me.DT_EMISSAO_CHEQUE.ReadOnly = True
        Me.DT_EMISSAO_CHEQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_EMISSAO_CHEQUE.Width = 70
        '
        'DT_BOMPARA
        '
        Me.DT_BOMPARA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_BOMPARA.DataPropertyName = "DT_BOMPARA"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.Format = "dd/MM/yyyy"
        Me.DT_BOMPARA.DefaultCellStyle = DataGridViewCellStyle38
        Me.DT_BOMPARA.HeaderText = "Dt. Vecto"
        Me.DT_BOMPARA.Name = "DT_BOMPARA"
        Me.DT_BOMPARA.ReadOnly = True
        Me.DT_BOMPARA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DT_BOMPARA.Width = 70
        '
        'NR_DIAS_ATRASO_CHEQUE
        '
        Me.NR_DIAS_ATRASO_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ATRASO_CHEQUE.DataPropertyName = "NR_DIAS_ATRASO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ATRASO_CHEQUE.DefaultCellStyle = DataGridViewCellStyle39
        Me.NR_DIAS_ATRASO_CHEQUE.HeaderText = "Atraso"
        Me.NR_DIAS_ATRASO_CHEQUE.Name = "NR_DIAS_ATRASO_CHEQUE"
        Me.NR_DIAS_ATRASO_CHEQUE.ReadOnly = True
        Me.NR_DIAS_ATRASO_CHEQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NR_DIAS_ATRASO_CHEQUE.ToolTipText = "Dias de Atraso"
        Me.NR_DIAS_ATRASO_CHEQUE.Width = 46
        '
        'NR_DOCUMENTO_CHEQUE
        '
        Me.NR_DOCUMENTO_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_CHEQUE.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO_CHEQUE.DefaultCellStyle = DataGridViewCellStyle40
        Me.NR_DOCUMENTO_CHEQUE.HeaderText = "Doc."
        Me.NR_DOCUMENTO_CHEQUE.Name = "NR_DOCUMENTO_CHEQUE"
        Me.NR_DOCUMENTO_CHEQUE.ReadOnly = True
        Me.NR_DOCUMENTO_CHEQUE.ToolTipText = "Número do Documento"
        Me.NR_DOCUMENTO_CHEQUE.Width = 50
        '
        'CD_CLIENTE_CHEQUE
        '
        Me.CD_CLIENTE_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE_CHEQUE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE_CHEQUE.DefaultCellStyle = DataGridViewCellStyle41
        Me.CD_CLIENTE_CHEQUE.HeaderText = "Cód."
        Me.CD_CLIENTE_CHEQUE.Name = "CD_CLIENTE_CHEQUE"
        Me.CD_CLIENTE_CHEQUE.ReadOnly = True
        Me.CD_CLIENTE_CHEQUE.Width = 40
        '
        'DS_CLIENTE_CHEQUE
        '
        Me.DS_CLIENTE_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_CHEQUE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_CHEQUE.HeaderText = "Cliente"
        Me.DS_CLIENTE_CHEQUE.MinimumWidth = 150
        Me.DS_CLIENTE_CHEQUE.Name = "DS_CLIENTE_CHEQUE"
        Me.DS_CLIENTE_CHEQUE.ReadOnly = True
        '
        'DS_FANTASIA_CHEQUE
        '
        Me.DS_FANTASIA_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA_CHEQUE.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA_CHEQUE.HeaderText = "Fantasia"
        Me.DS_FANTASIA_CHEQUE.Name = "DS_FANTASIA_CHEQUE"
        Me.DS_FANTASIA_CHEQUE.ReadOnly = True
        Me.DS_FANTASIA_CHEQUE.Width = 150
        '
        'DS_OBS_CHEQUE
        '
        Me.DS_OBS_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_CHEQUE.DataPropertyName = "DS_OBS"
        Me.DS_OBS_CHEQUE.HeaderText = "Observações"
        Me.DS_OBS_CHEQUE.Name = "DS_OBS_CHEQUE"
        Me.DS_OBS_CHEQUE.ReadOnly = True
        Me.DS_OBS_CHEQUE.Width = 200
        '
        'DS_SITUACAO_CHEQUE
        '
        Me.DS_SITUACAO_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SITUACAO_CHEQUE.DataPropertyName = "DS_SITUACAO"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_SITUACAO_CHEQUE.DefaultCellStyle = DataGridViewCellStyle42
        Me.DS_SITUACAO_CHEQUE.HeaderText = "Sit."
        Me.DS_SITUACAO_CHEQUE.Name = "DS_SITUACAO_CHEQUE"
        Me.DS_SITUACAO_CHEQUE.ReadOnly = True
        Me.DS_SITUACAO_CHEQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_SITUACAO_CHEQUE.Width = 35
        '
        'VL_CHEQUE
        '
        Me.VL_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CHEQUE.DataPropertyName = "VL_CHEQUE"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle43.Format = "N2"
        DataGridViewCellStyle43.NullValue = Nothing
        Me.VL_CHEQUE.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_CHEQUE.HeaderText = "Vl. Cheque"
        Me.VL_CHEQUE.Name = "VL_CHEQUE"
        Me.VL_CHEQUE.ReadOnly = True
        Me.VL_CHEQUE.ToolTipText = "Valor do Cheque"
        Me.VL_CHEQUE.Width = 80
        '
        'VL_JUROS_MENSAL_CHEQUE
        '
        Me.VL_JUROS_MENSAL_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS_MENSAL_CHEQUE.DataPropertyName = "VL_JUROS_MENSAL"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle44.Format = "N2"
        DataGridViewCellStyle44.NullValue = "0"
        Me.VL_JUROS_MENSAL_CHEQUE.DefaultCellStyle = DataGridViewCellStyle44
        Me.VL_JUROS_MENSAL_CHEQUE.HeaderText = "Vl. Juros"
        Me.VL_JUROS_MENSAL_CHEQUE.Name = "VL_JUROS_MENSAL_CHEQUE"
        Me.VL_JUROS_MENSAL_CHEQUE.ReadOnly = True
        Me.VL_JUROS_MENSAL_CHEQUE.Visible = False
        Me.VL_JUROS_MENSAL_CHEQUE.Width = 75
        '
        'VL_MULTA_MENSAL_CHEQUE
        '
        Me.VL_MULTA_MENSAL_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_MENSAL_CHEQUE.DataPropertyName = "VL_MULTA_MENSAL"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "N2"
        DataGridViewCellStyle45.NullValue = "0"
        Me.VL_MULTA_MENSAL_CHEQUE.DefaultCellStyle = DataGridViewCellStyle45
        Me.VL_MULTA_MENSAL_CHEQUE.HeaderText = "Vl. Multa"
        Me.VL_MULTA_MENSAL_CHEQUE.Name = "VL_MULTA_MENSAL_CHEQUE"
        Me.VL_MULTA_MENSAL_CHEQUE.ReadOnly = True
        Me.VL_MULTA_MENSAL_CHEQUE.Visible = False
        Me.VL_MULTA_MENSAL_CHEQUE.Width = 75
        '
        'VL_SALDO_JUROS_CHEQUE
        '
        Me.VL_SALDO_JUROS_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_JUROS_CHEQUE.DataPropertyName = "VL_SALDO_JUROS"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "N2"
        DataGridViewCellStyle46.NullValue = "0"
        Me.VL_SALDO_JUROS_CHEQUE.DefaultCellStyle = DataGridViewCellStyle46
        Me.VL_SALDO_JUROS_CHEQUE.HeaderText = "Vl. Saldo Total"
        Me.VL_SALDO_JUROS_CHEQUE.Name = "VL_SALDO_JUROS_CHEQUE"
        Me.VL_SALDO_JUROS_CHEQUE.ReadOnly = True
        Me.VL_SALDO_JUROS_CHEQUE.Visible = False
        '
        'dgvTitulosPagar
        '
        Me.dgvTitulosPagar.AllowUserToAddRows = False
        Me.dgvTitulosPagar.AllowUserToDeleteRows = False
        Me.dgvTitulosPagar.AllowUserToOrderColumns = True
        Me.dgvTitulosPagar.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvTitulosPagar.BackgroundColor = System.Drawing.Color.White
        Me.dgvTitulosPagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.NR_DIAS_ATRASO_PAGAR, Me.VL_PARCELA_PAGAR, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.VL_PAGO, Me.VL_DESCONTO_PAGAR, Me.VL_JURO_PAGAR, Me.VL_MULTA_PAGAR, Me.VL_SALDO_PAGAR, Me.VL_JUROS_CALCULADO, Me.VL_MULTA_CALCULADO, Me.VL_OUTROS_ACRESCIMOS_CP, Me.VL_OUTRAS_DEDUCOES_CP, Me.CD_ID_PARCELA_APAGAR})
        Me.dgvTitulosPagar.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvTitulosPagar.Location = New System.Drawing.Point(0, 514)
        Me.dgvTitulosPagar.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvTitulosPagar.Name = "dgvTitulosPagar"
        Me.dgvTitulosPagar.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvTitulosPagar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTitulosPagar.RowsDefaultCellStyle = DataGridViewCellStyle47
        Me.dgvTitulosPagar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTitulosPagar.Size = New System.Drawing.Size(1084, 95)
        Me.dgvTitulosPagar.TabIndex = 114
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "X_ADICIONAR_TITULO"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Selecionar"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle48
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 56
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle49
        Me.DataGridViewTextBoxColumn2.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 35
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DS_ABREVIACAO_CARTEIRA"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle50
        Me.DataGridViewTextBoxColumn3.HeaderText = "CT"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.ToolTipText = "Carteira"
        Me.DataGridViewTextBoxColumn3.Width = 30
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_CARTEIRA"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Carteira"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "DS_CARTEIRA_PARCELA"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Carteira Parcela"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Forma Pagamento"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle51
        Me.DataGridViewTextBoxColumn7.HeaderText = "Espécie"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.ToolTipText = "Espécie Título"
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle52.Format = "dd/MM/yyyy"
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle52
        Me.DataGridViewTextBoxColumn11.HeaderText = "Dt. Emissão"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.Width = 70
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle53.Format = "dd/MM/yyyy"
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle53
        Me.DataGridViewTextBoxColumn12.HeaderText = "Dt. Vecto"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.Width = 70
        '
        'NR_DIAS_ATRASO_PAGAR
        '
        Me.NR_DIAS_ATRASO_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ATRASO_PAGAR.DataPropertyName = "NR_DIAS_ATRASO"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ATRASO_PAGAR.DefaultCellStyle = DataGridViewCellStyle54
        Me.NR_DIAS_ATRASO_PAGAR.HeaderText = "Atraso"
        Me.NR_DIAS_ATRASO_PAGAR.Name = "NR_DIAS_ATRASO_PAGAR"
        Me.NR_DIAS_ATRASO_PAGAR.ReadOnly = True
        Me.NR_DIAS_ATRASO_PAGAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NR_DIAS_ATRASO_PAGAR.ToolTipText = "Dias de Atraso"
        Me.NR_DIAS_ATRASO_PAGAR.Width = 46
        '
        'VL_PARCELA_PAGAR
        '
        Me.VL_PARCELA_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PAGAR.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle55.Format = "N2"
        DataGridViewCellStyle55.NullValue = Nothing
        Me.VL_PARCELA_PAGAR.DefaultCellStyle = DataGridViewCellStyle55
        Me.VL_PARCELA_PAGAR.HeaderText = "Parcela"
        Me.VL_PARCELA_PAGAR.Name = "VL_PARCELA_PAGAR"
        Me.VL_PARCELA_PAGAR.ReadOnly = True
        Me.VL_PARCELA_PAGAR.ToolTipText = "Valor da Parcela"
        Me.VL_PARCELA_PAGAR.Width = 80
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle56
        Me.DataGridViewTextBoxColumn15.HeaderText = "PR"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.ToolTipText = "Número da Parcela"
        Me.DataGridViewTextBoxColumn15.Width = 30
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle57
        Me.DataGridViewTextBoxColumn16.HeaderText = "PRS"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.ToolTipText = "Total de Parcelas"
        Me.DataGridViewTextBoxColumn16.Width = 35
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle58
        Me.DataGridViewTextBoxColumn17.HeaderText = "Doc."
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.ToolTipText = "Número do Documento"
        Me.DataGridViewTextBoxColumn17.Width = 50
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "DS_PORTADOR"
        Me.DataGridViewTextBoxColumn22.HeaderText = "Portador"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "DS_OBS"
        Me.DataGridViewTextBoxColumn23.HeaderText = "Observações"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 200
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "DS_REFERENTE"
        Me.DataGridViewTextBoxColumn24.HeaderText = "Referente"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        Me.DataGridViewTextBoxColumn24.Width = 200
        '
        'VL_PAGO
        '
        Me.VL_PAGO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGO.DataPropertyName = "VL_PAGO"
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle59.Format = "N2"
        DataGridViewCellStyle59.NullValue = "0"
        Me.VL_PAGO.DefaultCellStyle = DataGridViewCellStyle59
        Me.VL_PAGO.HeaderText = "Vl. Pago"
        Me.VL_PAGO.Name = "VL_PAGO"
        Me.VL_PAGO.ReadOnly = True
        Me.VL_PAGO.Width = 90
        '
        'VL_DESCONTO_PAGAR
        '
        Me.VL_DESCONTO_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_PAGAR.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle60.Format = "N2"
        DataGridViewCellStyle60.NullValue = "0"
        Me.VL_DESCONTO_PAGAR.DefaultCellStyle = DataGridViewCellStyle60
        Me.VL_DESCONTO_PAGAR.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO_PAGAR.Name = "VL_DESCONTO_PAGAR"
        Me.VL_DESCONTO_PAGAR.ReadOnly = True
        Me.VL_DESCONTO_PAGAR.Width = 75
        '
        'VL_JURO_PAGAR
        '
        Me.VL_JURO_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO_PAGAR.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle61.Format = "N2"
        DataGridViewCellStyle61.NullValue = "0"
        Me.VL_JURO_PAGAR.DefaultCellStyle = DataGridViewCellStyle61
        Me.VL_JURO_PAGAR.HeaderText = "Vl. Juros Pag"
        Me.VL_JURO_PAGAR.Name = "VL_JURO_PAGAR"
        Me.VL_JURO_PAGAR.ReadOnly = True
        Me.VL_JURO_PAGAR.Width = 75
        '
        'VL_MULTA_PAGAR
        '
        Me.VL_MULTA_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_PAGAR.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle62.NullValue = "0,00"
        Me.VL_MULTA_PAGAR.DefaultCellStyle = DataGridViewCellStyle62
        Me.VL_MULTA_PAGAR.HeaderText = "Vl. Multa Pag"
        Me.VL_MULTA_PAGAR.Name = "VL_MULTA_PAGAR"
        Me.VL_MULTA_PAGAR.ReadOnly = True
        '
        'VL_SALDO_PAGAR
        '
        Me.VL_SALDO_PAGAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_PAGAR.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle63.Format = "N2"
        DataGridViewCellStyle63.NullValue = Nothing
        Me.VL_SALDO_PAGAR.DefaultCellStyle = DataGridViewCellStyle63
        Me.VL_SALDO_PAGAR.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_PAGAR.Name = "VL_SALDO_PAGAR"
        Me.VL_SALDO_PAGAR.ReadOnly = True
        '
        'VL_JUROS_CALCULADO
        '
        Me.VL_JUROS_CALCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS_CALCULADO.DataPropertyName = "VL_JUROS_CALCULADO"
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle64.Format = "N2"
        DataGridViewCellStyle64.NullValue = "0"
        Me.VL_JUROS_CALCULADO.DefaultCellStyle = DataGridViewCellStyle64
        Me.VL_JUROS_CALCULADO.HeaderText = "Vl. Juros"
        Me.VL_JUROS_CALCULADO.Name = "VL_JUROS_CALCULADO"
        Me.VL_JUROS_CALCULADO.ReadOnly = True
        Me.VL_JUROS_CALCULADO.Visible = False
        Me.VL_JUROS_CALCULADO.Width = 75
        '
        'VL_MULTA_CALCULADO
        '
        Me.VL_MULTA_CALCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_CALCULADO.DataPropertyName = "VL_MULTA_CALCULADO"
        DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle65.Format = "N2"
        DataGridViewCellStyle65.NullValue = "0"
        Me.VL_MULTA_CALCULADO.DefaultCellStyle = DataGridViewCellStyle65
        Me.VL_MULTA_CALCULADO.HeaderText = "Vl. Multa"
        Me.VL_MULTA_CALCULADO.Name = "VL_MULTA_CALCULADO"
        Me.VL_MULTA_CALCULADO.ReadOnly = True
        Me.VL_MULTA_CALCULADO.Visible = False
        Me.VL_MULTA_CALCULADO.Width = 75
        '
        'VL_OUTROS_ACRESCIMOS_CP
        '
        Me.VL_OUTROS_ACRESCIMOS_CP.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CP"
        Me.VL_OUTROS_ACRESCIMOS_CP.HeaderText = "Vl. Outros Acrésc."
        Me.VL_OUTROS_ACRESCIMOS_CP.Name = "VL_OUTROS_ACRESCIMOS_CP"
        Me.VL_OUTROS_ACRESCIMOS_CP.ReadOnly = True
        Me.VL_OUTROS_ACRESCIMOS_CP.Width = 119
        '
        'VL_OUTRAS_DEDUCOES_CP
        '
        Me.VL_OUTRAS_DEDUCOES_CP.DataPropertyName = "VL_OUTRAS_DEDUCOES_CP"
        Me.VL_OUTRAS_DEDUCOES_CP.HeaderText = "Vl. Outras Deduções"
        Me.VL_OUTRAS_DEDUCOES_CP.Name = "VL_OUTRAS_DEDUCOES_CP"
        Me.VL_OUTRAS_DEDUCOES_CP.ReadOnly = True
        Me.VL_OUTRAS_DEDUCOES_CP.Width = 130
        '
        'CD_ID_PARCELA_APAGAR
        '
        Me.CD_ID_PARCELA_APAGAR.DataPropertyName = "CD_ID_PARCELA"
        Me.CD_ID_PARCELA_APAGAR.HeaderText = "CD_ID_PARCELA"
        Me.CD_ID_PARCELA_APAGAR.Name = "CD_ID_PARCELA_APAGAR"
        Me.CD_ID_PARCELA_APAGAR.ReadOnly = True
        Me.CD_ID_PARCELA_APAGAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ID_PARCELA_APAGAR.Visible = False
        Me.CD_ID_PARCELA_APAGAR.Width = 114
        '
        'frmAcertoFinanceiroPesquisaTitulosCheques
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1084, 608)
        Me.Controls.Add(Me.dgvTitulosPagar)
        Me.Controls.Add(Me.dgvCheques)
        Me.Controls.Add(Me.dgvTitulos)
        Me.Controls.Add(Me.pnlFiltros)
        Me.Controls.Add(Me.pnlBarraMenu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(540, 515)
        Me.Name = "frmAcertoFinanceiroPesquisaTitulosCheques"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Pesquisa de Títulos/Cheques"
        Me.pnlFiltros.ResumeLayout(False)
        Me.pnlPercentualMultaMensal.ResumeLayout(False)
        Me.pnlPercentualMultaMensal.PerformLayout()
        Me.pnlPercentualJurosMensal.ResumeLayout(False)
        Me.pnlPercentualJurosMensal.PerformLayout()
        Me.pnlBaseJurosMultas.ResumeLayout(False)
        Me.pnlBaseJurosMultas.PerformLayout()
        Me.pnlConvenioEmpresa.ResumeLayout(False)
        Me.pnlConvenioEmpresa.PerformLayout()
        Me.pnlConvenio.ResumeLayout(False)
        Me.pnlConvenio.PerformLayout()
        Me.pnlCarteira.ResumeLayout(False)
        Me.pnlCarteira.PerformLayout()
        Me.pnlFormaPagamento.ResumeLayout(False)
        Me.pnlFormaPagamento.PerformLayout()
        Me.pnlGrupo.ResumeLayout(False)
        Me.pnlGrupo.PerformLayout()
        Me.pnlVendedorPrincipal.ResumeLayout(False)
        Me.pnlVendedorPrincipal.PerformLayout()
        Me.pnlVendedor.ResumeLayout(False)
        Me.pnlVendedor.PerformLayout()
        Me.pnlEntidade.ResumeLayout(False)
        Me.pnlEntidade.PerformLayout()
        Me.pnlNossoNumero.ResumeLayout(False)
        Me.pnlNossoNumero.PerformLayout()
        Me.pnlNumeroDocumento.ResumeLayout(False)
        Me.pnlNumeroDocumento.PerformLayout()
        Me.pnlValor.ResumeLayout(False)
        Me.pnlValor.PerformLayout()
        Me.pnlDataEmissao.ResumeLayout(False)
        Me.pnlDataEmissao.PerformLayout()
        Me.pnlDataLancamento.ResumeLayout(False)
        Me.pnlDataLancamento.PerformLayout()
        Me.pnlDataVencimento.ResumeLayout(False)
        Me.pnlDataVencimento.PerformLayout()
        Me.pnlFilial.ResumeLayout(False)
        Me.pnlFilial.PerformLayout()
        Me.pnlOperacao.ResumeLayout(False)
        Me.pnlOperacao.PerformLayout()
        Me.pnlBarraMenu.ResumeLayout(False)
        Me.pnlBarraMenu.PerformLayout()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        CType(Me.dgvTitulos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCheques, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTitulosPagar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
