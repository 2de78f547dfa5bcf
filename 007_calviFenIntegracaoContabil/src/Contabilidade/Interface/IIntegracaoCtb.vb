' Declares the fields an accounting entry carries: company and establishment, lot, entry date and
' timestamp, debit and credit accounts with their descriptions, history code and complement,
' value, reconciliation markers, user and origin keys. Properties typed Object can hold Nothing or
' a value of any type, so each implementer decides how an absent value is represented.
Namespace Contabilidade.Interface

    Public Interface IIntegracaoCtb

        Property CodigoLancamento As Long
        Property CodigoEmpresa As Integer
        Property CodigoLctoProg As Object
        Property ChaveLctoCtb As String
        Property CodigoEstab As Integer
        Property CodigoLoteCtb As Object
        Property DataLctoCtb As Date
        Property TipoLancamento As String
        Property NumeroDcto As Object
        Property CodigoOrigLctoCtb As String
        Property ContaCtbDeb As Object
        Property DsContaCtbDeb As String
        Property ContaCtbCred As Object
        Property DsContaCtbCred As String
        Property CodigoHistCtb As Integer
        Property ComplHist As Object
        Property ValorLctoCtb As Decimal
        Property LctoConcilDeb As Integer
        Property LctoConcilCred As Integer
        Property CodigoUsuario As Integer
        Property DataHoraLctoCtb As Object
        Property ChaveOrigem As String
        Property TransCtb As Object
        Property OrigemDado As Integer
        Property CodigoEstabOri As Object
        Property OrigemDoLancamento As OrigemLctoCtbQE
        Property DadosDoLancamento As LancamentoCtbQE

    End Interface

End Namespace
