''' <summary>
''' Holds one returned item: its material, origin codes and the quantity returned.
''' </summary>
Public Class ItemNotaDevolucao

    Public Property CodigoItem As Long

    Public Property CodigoLancamentoOrigem As Long
    Public Property CodigoMaterial As Long
    Public Property CodigoOrigem As Long

    Public Property DescricaoMaterial As String

    Public Property QuantidadeDevolvida As Double

End Class
