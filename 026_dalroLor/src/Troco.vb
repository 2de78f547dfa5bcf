''' <summary>
''' Plain holder of a code and a value, both kept as strings.
''' </summary>
Public Class Troco

    Public Codigo As String
    Public Valor As String

End Class
