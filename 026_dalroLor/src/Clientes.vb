''' <summary>
''' Pairs a client code with a payment-method code, both public fields set by the constructor.
''' </summary>
Public Class Clientes
    Public Cod_Cliente As Integer
    Public Cod_Forma_Pagamento As Integer

    Public Sub New(ByVal _Cod_Cliente As Integer, ByVal _Cod_Forma_Pagamento As Integer)
        Cod_Cliente = _Cod_Cliente
        Cod_Forma_Pagamento = _Cod_Forma_Pagamento
    End Sub
End Class
