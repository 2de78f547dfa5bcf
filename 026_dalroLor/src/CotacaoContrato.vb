''' <summary>
''' Pairs a currency code with a quotation value in public fields, with no logic.
''' </summary>
Public Class CotacaoContrato
    Public CodigoMoeda As Integer
    Public ValorCotacao As Decimal
End Class
