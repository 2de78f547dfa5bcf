''' <summary>
''' Plain public fields with no logic: two Decimal amounts, two Boolean flags and
''' ValorMininoParcela, defaulting to zero and False.
''' </summary>
Public Class DadosFormaPagamento

    Public ValorAdicionalParcela As Decimal
    Public PercentualAdicionalParcela As Decimal
    Public GerarDiferencaPrimeiraParcela As Boolean
    Public CalcularAdicionalPrimeiraParcela As Boolean
    Public ValorMininoParcela As Decimal
End Class
