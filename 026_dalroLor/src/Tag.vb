''' <summary>
''' Carries a tag's string id and its name as two auto-properties.
''' </summary>
Public Class Tag
    Property ID As String
    Property Nome_Da_Tag As String
End Class
