''' <summary>
''' Holds three independent Boolean switches, X_Fornecedor_Mais_Compras, X_Produtos_Mais_Compras and
''' X_Compras_Periodo, each backed by a private field that starts False. A new instance therefore
''' has every switch off. The getters and setters store and return values with no validation, so
''' setting one switch never changes the others.
''' </summary>
Public Class Painel_Compras
    Private _X_Fornecedor_Mais_Compras As Boolean = False
    Public Property X_Fornecedor_Mais_Compras() As Boolean
        Get
            Return _X_Fornecedor_Mais_Compras
        End Get
        Set(ByVal value As Boolean)
            _X_Fornecedor_Mais_Compras = value
        End Set
    End Property
    Private _X_Produtos_Mais_Compras As Boolean = False
    Public Property X_Produtos_Mais_Compras() As Boolean
        Get
            Return _X_Produtos_Mais_Compras
        End Get
        Set(ByVal value As Boolean)
            _X_Produtos_Mais_Compras = value
        End Set
    End Property
    Private _X_Compras_Periodo As Boolean = False
    Public Property X_Compras_Periodo() As Boolean
        Get
            Return _X_Compras_Periodo
        End Get
        Set(ByVal value As Boolean)
            _X_Compras_Periodo = value
        End Set
    End Property
End Class
