' Declares the controls and private state of a partial, designer-marked Windows Forms class that
' shows records in a data grid on a tab page. The grid has a checkbox column, a button column and
' many text columns. Text boxes, a button, labels and a checkbox sit beside the grid. The class
' also holds an OleDb data adapter, Boolean flags, integer and string settings, and repository,
' service and context references, all as fields shared across the class's methods.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Windows.Frm_Processamento
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VelmeZa
Imports MRG.Controls.UI
Imports nMivorio.Feed
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Nfse
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio.Configuracoes
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Servico.NFS_e
Imports DadosIntegracaoEdoc = Mivorio.Empresarial.Servico.DocumentosEdoc.DadosIntegracaoEdoc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The tab page, grid and other controls are declared WithEvents so that handlers can attach to
    ''' them through Handles clauses. Friend makes them reachable from anywhere in the same
    ''' assembly.
    ''' </summary>
    Friend WithEvents tab_Notas As TabPage
    Friend WithEvents dgv_Nota As DataGridView
    Friend WithEvents btnEnviarEDoc As ToolStripButton
    Friend WithEvents lblCarga As Label
    Friend WithEvents btnCarga As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txtCarga As TextBox
    ''' <summary>
    ''' The date and number range inputs are plain TextBox controls, so each value read from them is
    ''' a string and must be parsed before it is used as a date or a number.
    ''' </summary>
    Friend WithEvents txt_DtLancamento_Inicial As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_DtLancamento_Final As TextBox
    Friend WithEvents txt_NrInicial As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_NrFinal As TextBox
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' This is the only checkbox column among the grid's declared columns, and it gives each row
    ''' its own tickable cell.
    ''' </summary>
    Friend WithEvents X_TRANSMITIR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_CADASTRO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents X_INTEGRADO_EDOC As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicks on cells of a DataGridViewButtonColumn are raised through the grid's CellContentClick
    ''' event, not by the column itself, so that handling belongs on dgv_Nota.
    ''' </summary>
    Friend WithEvents BTN_VISUALIZAR_FALHA_VALIDACAO As DataGridViewButtonColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_ERRO_VALIDACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_NFSE As DataGridViewTextBoxColumn
    Friend WithEvents NR_LOTE_NFSE As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_BRUTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_RETENCOES As DataGridViewTextBoxColumn
    Friend WithEvents X_Exibir_NF_Faturada_E_NaoTransmitida As CheckBox

    ''' <summary>
    ''' The adapter is kept as a field rather than a local variable, so the same instance can be
    ''' reused across method calls.
    ''' </summary>
    Private Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' Like every Boolean field here, this flag holds False until something assigns it.
    ''' </summary>
    Private X_Usa_Restricao As Boolean

    Private X_OBS_Carteira_NF As Boolean

    Private X_OBS_FrPagto_NF As Boolean

    Private X_OBS_Vendedor_NF As Boolean

    Private X_Agrupar As Boolean

    Private X_Serie_NFSE As Boolean

    Private especieSerieNfe As Boolean

    Private X_Gera_Creditos As Boolean

    ''' <summary>
    ''' As a String field, this holds Nothing until it is assigned.
    ''' </summary>
    Private Pr_Credito_Simples_Nacional As String

    ''' <summary>
    ''' The Integer fields here start at zero until they are assigned.
    ''' </summary>
    Private Nr_Tributacao As Integer

    Private cdRaisMunicipio As Integer

    Private integracaoPE As Boolean

    Private ambiente As Integer

#Region "Propriedades"

    ''' <summary>
    ''' These repository, configuration, context and service references hold Nothing until assigned.
    ''' Any member access on them before that raises a NullReferenceException.
    ''' </summary>
    Private _nfseRepositorio As NfseRepositorio

    Private _configuracaoNfse As ConfiguracaoNfse

    Private _notaVendaRepositorio As NotaVendaRepositorio

    Private _buscaFinanceiroServico As BuscaFinanceiroServico

    Private _contexto As BancoContexto

    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento

    Private _lancamentoServico As PagamentoLancamentoServico

#End Region

    ''' <summary>
    ''' Like the fields above, these two references hold Nothing until assigned, so they must be set
    ''' before use.
    ''' </summary>
    Private _faturamentoServicoBusca As FaturamentoServicoBusca

    Private _repositorioFaturamento As FaturamentoRepositorio

End Class
