''' <summary>
''' Keeps one process-wide set of measurement values in shared properties, so every caller reads and
''' writes the same copy instead of an instance. Clear resets the Atualizar flag to False and every
''' decimal value to zero.
''' </summary>
Public Class Metragem
    Public Shared Property Atualizar As Boolean
    Public Shared Property Quantidade As Decimal
    Public Shared Property Comprimento As Decimal
    Public Shared Property Largura As Decimal
    Public Shared Property Espessura As Decimal
    Public Shared Property Altura As Decimal
    Public Shared Property IndicePeso As Decimal
    Public Shared Property Corte As Decimal
    Public Shared Property Densidade As Decimal

    Public Shared Sub Clear()
        Metragem.Atualizar = False
        Metragem.Quantidade = 0.0
        Metragem.Comprimento = 0.0
        Metragem.Largura = 0.0
        Metragem.Espessura = 0.0
        Metragem.Altura = 0.0
        Metragem.IndicePeso = 0.0
        Metragem.Corte = 0.0
        Metragem.Densidade = 0.0
    End Sub
End Class
