''' <summary>
''' Plain holder pairing an integer code with its text description; no behaviour.
''' </summary>
Public Class MoedaCotacao

    Public codigoMoeda As Integer
    Public descricaoMoeda As String

End Class
