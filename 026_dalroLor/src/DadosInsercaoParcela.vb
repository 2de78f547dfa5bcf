''' <summary>
''' Public fields carry totals, codes and dates; DataVencimento is a String, while DataEmissao is a
''' DateTime.
''' </summary>
Public Class DadosInsercaoParcela

    Public ValorTotal As Decimal
    Public Codigo As Integer
    Public DataEmissao As DateTime
    Public DataVencimento As String
    Public ValorParcela As Decimal
    Public CodigoItem As Integer
    Public CodigoCliente As Integer

End Class
