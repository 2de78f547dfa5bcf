''' <summary>
''' Holds one DDA return entry as public fields: codes, document numbers, title amounts and dates,
''' plus a BoolLocalizado flag. Only the occurrence description and the document number start as
''' empty strings; the other strings start as Nothing.
''' </summary>
Public Class LancamentoRetornoDDA

    Public CodigoRetorno As Integer
    Public CodigoUsuario As Integer
    Public DescricaoIdentificacaoOcorrencia As String = String.Empty
    Public NumeroDocumento As String = String.Empty
    Public ValorTitulo As Decimal
    Public ValorPago As Decimal
    Public ValorDesconto As Decimal
    Public ValorSaldo As Decimal
    Public ValorJuro As Decimal
    Public BoolLocalizado As Boolean
    Public NumeroCpfcnpjFavorecido As String
    Public NomeEntidade As String
    Public DataVencimento As Date
    Public DataCredito As Date
    Public NumeroNossoNumero As String
    Public CodigoLancamento As Integer
    Public NumeroParcela As Integer
    Public CodigoEntidade As Integer
    Public CodigoContaContabil As Integer
End Class
