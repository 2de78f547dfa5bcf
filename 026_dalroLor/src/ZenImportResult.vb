''' <summary>
''' Collects import error messages and imported note identifiers. Both lists start as Nothing.
''' </summary>
Public Class ZenImportResult
    Public Property Erros As IList(Of String)
    Public Property NfeImportadas As IList(Of String)
End Class
