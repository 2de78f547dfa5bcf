''' <summary>
''' Implements the tax interface by always returning 0.0 for any order item; Proximo is stored but
''' never followed.
''' </summary>
Public Class INSS
    Implements Imposto.[Interface].IImposto

    Public Property Proximo As Imposto.[Interface].IImposto Implements Imposto.[Interface].IImposto.Proximo
    Public Function ObterImposto(ItemPedido As Imposto.[Interface].IPedido) As Double Implements Imposto.[Interface].IImposto.ObterImposto
        Return 0.0
    End Function
End Class
