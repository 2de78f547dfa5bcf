''' <summary>
''' Declares an empty Loading type with no members or behavior.
''' </summary>
Public Class Loading

End Class
