' Holds one accounting integration record behind IIntegracaoCtb, and each property carries a
' Description attribute with its label. Fields that may be empty are typed Object and start as
' DBNull.Value, while the rest start with fixed defaults. The constructor creates an empty origin
' and an empty entry, so both nested objects exist before any caller fills them.
Imports System.ComponentModel
Imports calviFen.IntegracaoContabil.Contabilidade
Imports calviFen.IntegracaoContabil.Contabilidade.[Interface]

Public Class IntegracaoCtb
    Implements IIntegracaoCtb

    <Description("Código do Lancamento")>
    Public Property CodigoLancamento As Long = 0 Implements IIntegracaoCtb.CodigoLancamento

    <Description("Código da Empresa")>
    Public Property CodigoEmpresa As Integer = 0 Implements IIntegracaoCtb.CodigoEmpresa

    <Description("Código do Lançamento Prog")>
    Public Property CodigoLctoProg As Object = DBNull.Value Implements IIntegracaoCtb.CodigoLctoProg

    <Description("Chave do Lançamento")>
    Public Property ChaveLctoCtb As String = Nothing Implements IIntegracaoCtb.ChaveLctoCtb

    ''' <summary>
    ''' Starts at -1 rather than 0, unlike the other integer codes here.
    ''' </summary>
    <Description("Código do Estabelecimento")>
    Public Property CodigoEstab As Integer = -1 Implements IIntegracaoCtb.CodigoEstab

    <Description("Código do Lote Contábil")>
    Public Property CodigoLoteCtb As Object = DBNull.Value Implements IIntegracaoCtb.CodigoLoteCtb

    ''' <summary>
    ''' Nothing for a Date is the type's default value, not an empty date, so an unset record still
    ''' carries a real Date.
    ''' </summary>
    <Description("Data do Lançamento Contábil")>
    Public Property DataLctoCtb As Date = Nothing Implements IIntegracaoCtb.DataLctoCtb

    <Description("Tipo do Lançamento Contábil")>
    Public Property TipoLancamento As String = "LN" Implements IIntegracaoCtb.TipoLancamento

    <Description("Número de Documento")>
    Public Property NumeroDcto As Object = DBNull.Value Implements IIntegracaoCtb.NumeroDcto

    <Description("Código de Origem do Lançamento")>
    Public Property CodigoOrigLctoCtb As String = "QE" Implements IIntegracaoCtb.CodigoOrigLctoCtb

    <Description("Conta Contábil de Débito")>
    Public Property ContaCtbDeb As Object = DBNull.Value Implements IIntegracaoCtb.ContaCtbDeb


    <Description("Descrição da Conta Contábil de Débito")>
    Public Property DsContaCtbDeb As String = "" Implements IIntegracaoCtb.DsContaCtbDeb

    <Description("Conta Contábil de Crédito")>
    Public Property ContaCtbCred As Object = DBNull.Value Implements IIntegracaoCtb.ContaCtbCred


    <Description("Descrição da Conta Contábil de Crédito")>
    Public Property DsContaCtbCred As String = "" Implements IIntegracaoCtb.DsContaCtbCred

    ''' <summary>
    ''' Assigning Nothing to an Integer yields 0.
    ''' </summary>
    <Description("Código do Histórico Contábil")>
    Public Property CodigoHistCtb As Integer = Nothing Implements IIntegracaoCtb.CodigoHistCtb

    <Description("Complemento do Histórico Contábil")>
    Public Property ComplHist As Object = DBNull.Value Implements IIntegracaoCtb.ComplHist


    <Description("Valor Contábil")>
    Public Property ValorLctoCtb As Decimal = 0 Implements IIntegracaoCtb.ValorLctoCtb

    <Description("Lançamento de Conciliação de Débito")>
    Public Property LctoConcilDeb As Integer = 0 Implements IIntegracaoCtb.LctoConcilDeb

    <Description("Lançamento de Conciliação de Crédito")>
    Public Property LctoConcilCred As Integer = 0 Implements IIntegracaoCtb.LctoConcilCred

    <Description("Código do Usuáiro")>
    Public Property CodigoUsuario As Integer = 0 Implements IIntegracaoCtb.CodigoUsuario

    ''' <summary>
    ''' Unlike the other Object fields, this one starts as Nothing instead of DBNull.Value, so code
    ''' that checks for DBNull will not treat it as empty.
    ''' </summary>
    <Description("Data e Hora do Lançamento Contábil")>
    Public Property DataHoraLctoCtb As Object = Nothing Implements IIntegracaoCtb.DataHoraLctoCtb

    <Description("Chave de Origem")>
    Public Property ChaveOrigem As String = Nothing Implements IIntegracaoCtb.ChaveOrigem

    <Description("Transação Contábil")>
    Public Property TransCtb As Object = DBNull.Value Implements IIntegracaoCtb.TransCtb


    <Description("Origem do Dado")>
    Public Property OrigemDado As Integer = 3 Implements IIntegracaoCtb.OrigemDado

    <Description("Código do Estabelecimento de Origem")>
    Public Property CodigoEstabOri As Object = DBNull.Value Implements IIntegracaoCtb.CodigoEstabOri

    <Description("Origem do Lançamento")>
    Public Property OrigemDoLancamento As OrigemLctoCtbQE Implements IIntegracaoCtb.OrigemDoLancamento
    <Description("Dados do Lançamento no Mivorio Empresarial")>
    Public Property DadosDoLancamento As LancamentoCtbQE Implements IIntegracaoCtb.DadosDoLancamento

    ''' <summary>
    ''' These three properties are not part of IIntegracaoCtb, so code that only holds the interface
    ''' cannot see them.
    ''' </summary>
    Public Property contaCreditoVinculada As String
    Public Property contaDebitoVinculada As String
    Public Property Especie As String


    Public Sub New()

        Inicializar()

    End Sub


    Private Sub Inicializar()
        Try
            ' The origin created here has Cd_Origem 0 and no description or abbreviation;
            ' ObterOrigem is what fills those fields.
            OrigemDoLancamento = New OrigemLctoCtbQE
            ' A base LancamentoCtbQE reports the Indefinido posting type; it must be replaced by a
            ' CreditoCtbQE or DebitoCtbQE to carry a credit or debit type.
            DadosDoLancamento = New LancamentoCtbQE
        Catch ex As Exception
            Throw New Exception("Erro ao inicializar o Objeto Integração Contábil.")
        End Try
    End Sub


End Class
