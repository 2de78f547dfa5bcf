''' <summary>
''' The value to be read by Validar_Valores: a screen field's text, a grid cell's value or a
''' variable.
''' </summary>
Public Class Opcoes_Validar_Valores

    Public Valor As Object

    Public Sub New(ByVal _Valor As Object)
        Valor = _Valor
    End Sub

End Class

''' <summary>
''' Turns a screen or grid value into the type of the table column it is written to. An empty,
''' null or unreadable value gives the type's empty value (0, or no date), so a blank optional field
''' is written as empty instead of stopping the record.
''' </summary>
Public Class Validar_Valores

    Public Function Integer_Validate(ByVal Opcoes As Opcoes_Validar_Valores) As Integer
        If Not Numerico(Opcoes.Valor) Then Return 0
        Return CInt(Opcoes.Valor)
    End Function

    Public Function Decimal_Validate(ByVal Opcoes As Opcoes_Validar_Valores) As Decimal
        If Not Numerico(Opcoes.Valor) Then Return 0D
        Return CDec(Opcoes.Valor)
    End Function

    Public Function Date_Validate(ByVal Opcoes As Opcoes_Validar_Valores) As Date
        If Opcoes.Valor Is Nothing OrElse IsDBNull(Opcoes.Valor) OrElse Not IsDate(Opcoes.Valor) Then Return Nothing
        Return CDate(Opcoes.Valor)
    End Function

    Private Function Numerico(ByVal Valor As Object) As Boolean
        Return Valor IsNot Nothing AndAlso Not IsDBNull(Valor) AndAlso IsNumeric(Valor)
    End Function

End Class
