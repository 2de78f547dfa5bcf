' Holds the data of one settlement of an imported payable or receivable instalment, and defines
' the contract that both sides fill in. A subclass constructor picks the side by setting
' TipoDeBaixa to a TipoBaixaContas with its tables and views. BaixarFinanceiro then writes the
' settlement row using the table names of the record it receives, fills in Cd_Item and Cd_Id,
' splits the cost centre and calls GerarLancamentoContabil for the ledger posting.
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados

''' <summary>
''' The settlement record of the financial import, shared by payables and receivables: they differ in the tables
''' and views of TipoDeBaixa and in how they write the settlement and its ledger posting.
''' </summary>
Public MustInherit Class BaixaContas
    Implements IBaixa, IBaixarFinanceiro

    Public Property Cd_Importacao As Integer Implements IBaixa.Cd_Importacao
    ''' <summary>
    ''' Output: the CD_ID of the inserted settlement row, read back after the update.
    ''' </summary>
    Public Property Cd_Id As Integer Implements IBaixa.Cd_Id
    ''' <summary>
    ''' Key of the instalment's title; together with Nr_Parcela it selects the settlement rows from
    ''' which the next CD_ITEM is computed.
    ''' </summary>
    Public Property Cd_Lancamento As Integer Implements IBaixa.Cd_Lancamento
    Public Property Nr_Documento As Integer Implements IBaixa.Nr_Documento
    Public Property Nr_Parcela As Integer Implements IBaixa.Nr_Parcela
    ''' <summary>
    ''' Not read on input: BaixarFinanceiro overwrites it with one more than the highest item
    ''' already saved for the title and instalment.
    ''' </summary>
    Public Property Cd_Item As Integer Implements IBaixa.Cd_Item
    Public Property Cd_Empresa As Integer Implements IBaixa.Cd_Empresa
    Public Property Cd_Filial As Integer Implements IBaixa.Cd_Filial
    Public Property Cd_Historico As Integer Implements IBaixa.Cd_Historico
    Public Property Cd_Conta_Corrente As Integer Implements IBaixa.Cd_Conta_Corrente
    ''' <summary>
    ''' Written as NULL when it is zero or less.
    ''' </summary>
    Public Property CodigoTabelaContabil As Integer Implements IBaixa.CodigoTabelaContabil
    Public Property Cd_Moeda As Integer Implements IBaixa.Cd_Moeda
    ''' <summary>
    ''' Also selects the open cashier whose code goes into CD_CAIXA.
    ''' </summary>
    Public Property Cd_Usuario As Integer Implements IBaixa.Cd_Usuario
    Public Property Cd_UsuarioAt As Integer Implements IBaixa.Cd_UsuarioAt
    Public Property Cd_Usuario_Conciliacao As Integer Implements IBaixa.Cd_Usuario_Conciliacao
    Public Property Dt_Vencimento As Date Implements IBaixa.Dt_Vencimento
    ''' <summary>
    ''' Used as the payment date, and as both the emission date and the posting date of the
    ''' cost-centre split.
    ''' </summary>
    Public Property Dt_Pagamento As Date Implements IBaixa.Dt_Pagamento
    Public Property Dt_Conciliacao As Date Implements IBaixa.Dt_Conciliacao
    Public Property Dt_Conciliacao_Server As Date Implements IBaixa.Dt_Conciliacao_Server
    Public Property Dt_Cadastro As Date Implements IBaixa.Dt_Cadastro
    Public Property Dt_Atualizacao As Date Implements IBaixa.Dt_Atualizacao
    Public Property Nr_Cheque As Integer Implements IBaixa.Nr_Cheque
    Public Property Vl_Parcela As Double Implements IBaixa.Vl_Parcela
    Public Property Vl_Pagamento As Double Implements IBaixa.Vl_Pagamento
    Public Property Vl_Juro As Double Implements IBaixa.Vl_Juro
    Public Property Vl_Desconto As Double Implements IBaixa.Vl_Desconto
    Public Property Vl_Variacao As Double Implements IBaixa.Vl_Variacao
    Public Property Vl_Saldo As Double Implements IBaixa.Vl_Saldo
    Public Property Vl_Total_Pago As Double Implements IBaixa.Vl_Total_Pago
    Public Property Cd_Conta_Contabil As Integer Implements IBaixa.Cd_Conta_Contabil
    Public Property Ds_Complemento As String Implements IBaixa.Ds_Complemento
    Public Property Vl_Cotacao As Double Implements IBaixa.Vl_Cotacao
    Public Property Ds_Especie As String Implements IBaixa.Ds_Especie
    ''' <summary>
    ''' Blank or all-space text is stored as NULL.
    ''' </summary>
    Public Property Ds_Obs As String Implements IBaixa.Ds_Obs
    Public Property Cd_Origem_Dados As Integer Implements IBaixa.Cd_Origem_Dados
    Public Property Cd_Lancamento_Origem As Integer Implements IBaixa.Cd_Lancamento_Origem
    Public Property Cd_Usuario_Autorizou As Integer Implements IBaixa.Cd_Usuario_Autorizou
    Public Property Vl_Multa As Double Implements IBaixa.Vl_Multa
    ''' <summary>
    ''' Zero or less means the title's own payment form is used instead.
    ''' </summary>
    Public Property Cd_Forma_Pagamento As Integer Implements IBaixa.Cd_Forma_Pagamento
    ''' <summary>
    ''' Only a positive value triggers the cost-centre split.
    ''' </summary>
    Public Property Cd_CentroCusto As Integer Implements IBaixa.Cd_CentroCusto
    ''' <summary>
    ''' Passed to the split as text, or as "" when it is zero or less.
    ''' </summary>
    Public Property Cd_ContaGerencial As Integer Implements IBaixa.Cd_ContaGerencial
    Public Property DesdobramentosCustos As List(Of ImportacaoDesdobramentoCustos) Implements IBaixa.DesdobramentosCustos
    Public Property Cd_Identificador As Integer Implements IBaixa.Cd_Identificador
    ''' <summary>
    ''' Set by each subclass constructor; its table names are spliced into the SQL of the overrides.
    ''' </summary>
    Public Property TipoDeBaixa As ITipoBaixa Implements IBaixa.TipoDeBaixa

    ''' <summary>
    ''' The record written is the argument, not Me, so the tables and values come from the
    ''' argument's own TipoDeBaixa and properties. One method satisfies both interfaces.
    ''' </summary>
    Public MustOverride Function BaixarFinanceiro(LancamentoDeBaixa As IBaixa) As Boolean Implements IBaixa.BaixarFinanceiro, IBaixarFinanceiro.BaixarFinanceiro

    ''' <summary>
    ''' Called by BaixarFinanceiro after the row is saved, keyed by the Cd_Item it has just
    ''' assigned.
    ''' </summary>
    Public MustOverride Sub GerarLancamentoContabil(LancamentoDeBaixa As IBaixa) Implements IBaixa.GerarLancamentoContabil

    ''' <summary>The tables and views of one side; Tipo is the DS_TIPO_IMPORTACAO of the import.</summary>
    Protected Class TipoBaixaContas
        Implements ITipoBaixa

        Public ReadOnly Property Tipo As String Implements ITipoBaixa.Tipo
        Public ReadOnly Property TabelaLancamento As String Implements ITipoBaixa.TabelaLancamento
        Public ReadOnly Property TabelaBaixa As String Implements ITipoBaixa.TabelaBaixa
        Public ReadOnly Property ViewBaixa As String Implements ITipoBaixa.ViewBaixa
        Public ReadOnly Property ViewImportacao As String Implements ITipoBaixa.ViewImportacao

        Public Sub New(Tipo As String, TabelaLancamento As String, TabelaBaixa As String, ViewBaixa As String, ViewImportacao As String)
            Me.Tipo = Tipo
            Me.TabelaLancamento = TabelaLancamento
            Me.TabelaBaixa = TabelaBaixa
            Me.ViewBaixa = ViewBaixa
            Me.ViewImportacao = ViewImportacao
        End Sub
    End Class
End Class
