''' <summary>
''' Wraps objects in a Result list, which starts empty or with one given item.
''' </summary>
Public Class ResultModel
    Public Result As List(Of Object)

    Public Sub New()
        Result = New List(Of Object)()
    End Sub

    Public Sub New([object] As Object)
        Me.New()
        Result.Add([object])
    End Sub
End Class
