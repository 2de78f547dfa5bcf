''' <summary>
''' Pairs NumeroDias with CodigoItem as public Integer fields, both defaulting to zero.
''' </summary>
Public Class IntervaloFormaPagamento
    Public NumeroDias As Integer
    Public CodigoItem As Integer
End Class
