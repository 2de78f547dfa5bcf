''' <summary>
''' Holds a promotion code with start and end dates as text.
''' </summary>
Public Class Promocao

   Public DataFim As String = ""
   Public DataInicio As String = ""
   Public CodigoPromocao As String = ""

End Class
