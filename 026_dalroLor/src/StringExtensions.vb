Imports System.Globalization

''' <summary>Conversions of screen text, in a given culture (called as StringExtensions.ToDecimal).</summary>
Public NotInheritable Class StringExtensions

    Private Sub New()
    End Sub

    ''' <summary>The number in the text read in that culture ("-46.63" in the invariant culture is -46.63); 0 when the text is not a number.</summary>
    Public Shared Function ToDecimal(ByVal texto As String, ByVal cultura As CultureInfo) As Decimal
        Dim valor As Decimal
        If Decimal.TryParse(If(texto, "").Trim(), NumberStyles.Number, cultura, valor) Then Return valor
        Return 0D
    End Function

End Class
