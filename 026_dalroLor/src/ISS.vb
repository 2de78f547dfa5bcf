' Base link for a chain of ISS rate lookups: subclasses override ObterImposto and may pass the
' order item on to the next link held in Proximo.
Imports nMivorio.Contabilidade.Bibliotecas.Utilitarios
Imports dalroLor.Bibliotecas.Utilitarios
Imports dalroLor.Imposto.Interface
Public Class ISS
  Implements Imposto.Interface.IImposto
  ''' <summary>
  ''' Returns 0, the Double default, because it assigns no result.
  ''' </summary>
  Public Overridable Function ObterImposto(ItemPedido As Imposto.Interface.IPedido) As Double Implements IImposto.ObterImposto

  End Function
  Private _Proximo As Imposto.Interface.IImposto

  Public Property Proximo As Imposto.Interface.IImposto Implements Imposto.Interface.IImposto.Proximo
    Get
      Return _Proximo
    End Get
    Set(value As Imposto.Interface.IImposto)
      _Proximo = value
    End Set
  End Property
End Class
