''' <summary>
''' Holds two Boolean switches, X_Maior_Estoque and X_Maior_Valor, both False on construction and
''' set independently with no validation.
''' </summary>
Public Class Painel_Estoque
    Private _X_Maior_Estoque As Boolean = False
    Public Property X_Maior_Estoque() As Boolean
        Get
            Return _X_Maior_Estoque
        End Get
        Set(ByVal value As Boolean)
            _X_Maior_Estoque = value
        End Set
    End Property
    Private _X_Maior_Valor As Boolean = False
    Public Property X_Maior_Valor() As Boolean
        Get
            Return _X_Maior_Valor
        End Get
        Set(ByVal value As Boolean)
            _X_Maior_Valor = value
        End Set
    End Property
End Class
