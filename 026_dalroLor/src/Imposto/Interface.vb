Namespace Imposto.Interface

    ''' <summary>
    ''' One link of the tax-rate chain (ISS, CSLL, INSS, IRRF and the ISS look-ups by branch, register
    ''' and city): returns the rate for an order item, or hands the item on to Proximo.
    ''' </summary>
    Public Interface IImposto
        Function ObterImposto(ItemPedido As IPedido) As Double
        Property Proximo As IImposto
    End Interface

    ''' <summary>
    ''' The order item a rate is looked up for, and the rates found for it.
    ''' </summary>
    Public Interface IPedido
        Property Pedido As Integer
        Property Item As Integer
        Property Empresa As Integer
        Property Filial As Integer
        Property ISS As Double
        Property CSLL As Double
        Property INSS As Double
        Property IRRF As Double
    End Interface

End Namespace
