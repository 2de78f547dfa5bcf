''' <summary>
''' Holds email sending settings as public text fields; the SSL flag and port stay strings, so
''' callers must convert them.
''' </summary>
Public Class DadosEmail
    Public email As String
    Public senha As String
    Public rodape As String
    Public cabecalho As String
    Public smtp As String
    Public ssl As String
    Public porta As String
End Class
