' Stand-in for the program's hidden strings (module Recursos.TextosCifrados and the P0404... constants),
' which the first commit does not hold. The program keeps its own strings hidden behind these names:
' this stand-in decodes nothing and returns no plain text (every Texto(N) and every constant is empty).
Namespace Recursos

    Public Module TextosCifrados

        Public Function Texto(ByVal Codigo As Integer) As String
            Return String.Empty
        End Function

        Public Const P04040200 As String = ""
        Public Const P04040219 As String = ""
        Public Const P04040224 As String = ""
        Public Const P04040226 As String = ""
        Public Const P04040229 As String = ""
        Public Const P04040233 As String = ""
        Public Const P04040252 As String = ""
        Public Const P04040254 As String = ""
        Public Const P04040291 As String = ""

    End Module

End Namespace
