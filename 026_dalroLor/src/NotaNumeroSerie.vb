''' <summary>
''' Holds one invoice item linked to its origin item, material, unit, quantity and one serial number
''' string.
''' </summary>
Public Class NotaNumeroSerie

    Public Property CodigoItemNF As Long
    Public Property CodigoItemOrigem As Long
    Public Property CodigoLancamentoOrigem As Long
    Public Property CodigoMaterial As Long
    Public Property CodigoOrigem As Long
    Public Property DescricaoMaterial As String
    Public Property DescricaoUnidade As String
    Public Property NumeroSerie As String
    Public Property Quantidade As Double

End Class
