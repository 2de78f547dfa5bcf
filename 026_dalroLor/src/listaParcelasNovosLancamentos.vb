''' <summary>
''' Pairs a cdLancamento with an nrParcela as plain properties, without validation.
''' </summary>
Public Class listaParcelasNovosLancamentos
    Public Property cdLancamento As Long
    Public Property nrParcela As Integer
End Class
