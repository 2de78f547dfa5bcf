''' <summary>
''' Holds a bank as an integer id and a name with a protected setter, so outside code gives the name
''' only through the two-argument constructor or novoBanco, which returns a new instance.
''' </summary>
Public Class Banco

    Public Sub New()

    End Sub

    Public Sub New(ByVal IdBanco As Integer, ByVal NomeBanco As String)

        Me.IdBanco = IdBanco
        Me.NomeBanco = NomeBanco

    End Sub

    Public Property IdBanco As Integer

    Private _NomeBanco As String
    Public Property NomeBanco As String
        Get
            Return _NomeBanco
        End Get
        Protected Set(value As String)
            _NomeBanco = value
        End Set
    End Property

    Public Function novoBanco(ByVal IdBanco As Integer, ByVal NomeBanco As String) As Banco
        Return New Banco(IdBanco, NomeBanco)
    End Function

End Class
