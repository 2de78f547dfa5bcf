' Windows Forms designer partial class for a financial settlement form. It declares the grid
' columns that describe each installment: dates, days overdue, installment value, amounts
' received, interest, fines, discount and balances. It also holds an operation-type combo box and
' label, and private state for the customer, the branch, the user's permissions and interest and
' fine amounts. Named constants give the codes for record modes, accounting and credit origins,
' cost regimes and settlement statuses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so Handles clauses can attach to these columns' events.
    ''' </summary>
    Friend WithEvents DS_ESPECIE As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DIAS_ATRASO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_PORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents DS_REFERENTE As DataGridViewTextBoxColumn
    Friend WithEvents VL_RECEBIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_RECEBIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO_RECEBIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_RECEBIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JUROS_MENSAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_MENSAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_TOTAL As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The underscore-prefixed columns hold the title and installment identifiers and the other
    ''' deduction and addition amounts.
    ''' </summary>
    Friend WithEvents _CD_ID_TITULO As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ID_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents _VL_OUTRAS_DEDUCOES As DataGridViewTextBoxColumn
    Friend WithEvents _VL_OUTROS_ACRESCIMOS As DataGridViewTextBoxColumn
    Friend WithEvents cmbTipoOperacao As ComboBox
    Friend WithEvents Label3 As Label

    ''' <summary>
    ''' Both codes start at zero until something assigns them.
    ''' </summary>
    Private _codigoCliente As Integer
    Private _codigoFilial As Integer
    ''' <summary>
    ''' The permissions recordset sits beside Boolean permission flags, and every flag starts as
    ''' False.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    Private _usuarioPossuiPermissaoBaixarAdiantamento As Boolean
    Private _usuarioPossuiPermissaoCancelarAcertoFinanceiro As Boolean
    Private _usuarioPossuiPermissaoFinalizarAcertoFinanceiro As Boolean
    Private _usuarioPossuiPermissaoLiberarVendasAPrazo As Boolean
    ''' <summary>
    ''' Interest and fine amounts are kept separately for receivable cheques and receivable titles,
    ''' and each starts at zero.
    ''' </summary>
    Private _valorJurosChequesReceber As Double
    Private _valorJurosTitulosReceber As Double
    Private _valorMultaTitulosReceber As Double
    Private _valorMultaChequesReceber As Double
    Private operacaoAtual As TipoOperacao

    ''' <summary>
    ''' The Byte values do not follow the order of the names: ALTERAR_REGISTRO is 3 and its variant
    ''' without the permission check is 2.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 3
    Private Const ALTERAR_REGISTRO_SEM_VALIDAR_PERMISSAO_ALTERACAO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 4
    ''' <summary>
    ''' The accounting-origin and credit-origin groups reuse the same numbers, for example 4 in
    ''' both, so a code only has meaning within its own group.
    ''' </summary>
    Private Const ORIGEM_CONTABILIZACAO_BAIXA_CONTAS_RECEBER As Integer = 6
    Private Const ORIGEM_CONTABILIZACAO_LANCAMENTO_DIARIO_SAIDA As Integer = 2
    Private Const ORIGEM_CONTABILIZACAO_TRANSFERENCIA_ENTRE_CONTAS_CORRENTES As Integer = 4
    Private Const ORIGEM_CREDITO_BAIXA_CONTAS_RECEBER As Integer = 3
    Private Const ORIGEM_CREDITO_CHEQUES_RECEBIDOS As Integer = 4
    Private Const ORIGEM_CREDITO_CONTAS_ARECEBER As Integer = 2
    Private Const REGIME_APURACAO_CUSTO_COMPETENCIA_CAIXA As Integer = 3
    Private Const REGIME_APURACAO_CUSTO_CAIXA As Integer = 2
    ''' <summary>
    ''' Status codes rise from 1 (pending) through 2 (awaiting finalization) to 3 (finalized).
    ''' </summary>
    Private Const STATUS_AGUARDANDO_FINALIZACAO As Integer = 2
    Private Const STATUS_FINALIZADO As Integer = 3
    Private Const STATUS_PENDENTE As Integer = 1
End Class
