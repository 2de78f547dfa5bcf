' Stand-in for the class that decoded the program's hidden strings (EncodedStrings.Decode(N), read by
' frm_Notas_Faturamento_Parcelas.designer.vb). The program's own strings are not recovered: this
' stand-in decodes nothing and returns no plain text, only an empty string for every key.
Friend NotInheritable Class EncodedStrings

    Private Sub New()
    End Sub

    Public Shared Function Decode(ByVal key As Integer) As String
        Return String.Empty
    End Function

End Class
