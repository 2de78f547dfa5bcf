''' <summary>
''' Pairs a document type with its raw XML text, left unparsed.
''' </summary>
Public Class DocumentoImportar
    Public Property Tipo As TipoDocumento
    Public Property Xml As String
End Class
