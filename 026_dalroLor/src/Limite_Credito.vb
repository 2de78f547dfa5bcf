''' <summary>
''' Credit-limit balance of one customer, gathered by the pending-quote and pending-service-order
''' searches to fill their VL_LIMITE_CREDITO column.
''' </summary>
Public Class Limite_Credito
    Public Property CD_ENTIDADE As Long
    Public Property VL_LIMITE As Decimal

    Public Sub New(ByVal codigoEntidade As Long, ByVal valorLimite As Decimal)
        CD_ENTIDADE = codigoEntidade
        VL_LIMITE = valorLimite
    End Sub
End Class
