''' <summary>
''' Helper Add overloads append tuples built from loose items; the three-item form puts item1 second
''' when item2 is omitted.
''' </summary>
Friend Module TupleListExtensions

    Public Sub Add(Of T1, T2)(list As IList(Of Tuple(Of T1, T2)), item1 As T1, item2 As T2)
        list.Add(Tuple.Create(item1, item2))
    End Sub

    Public Sub Add(Of T1, T3)(list As IList(Of Tuple(Of T1, T1, T3)), item1 As T1, Optional item2 As T1 = Nothing, Optional item3 As T3 = Nothing)
        If item2 Is Nothing Then
            list.Add(Tuple.Create(item2, item1, item3))
            Return
        End If
        list.Add(Tuple.Create(item1, item2, item3))
    End Sub

End Module
