''' <summary>
''' Holds eight independent Boolean switches, one property each, and every backing field starts
''' False, so a new instance has all switches off. The getters and setters only store and return the
''' value, with no validation, events, or links between flags, so any combination can be set. Two
''' properties use a backing field whose name differs from the property: X_Periodos reads and writes
''' _X_Periodo, and X_Vendedores reads and writes _X_VENDEDORES. Code that refers to fields by name,
''' or a rename of either member, must keep these pairs matched.
''' </summary>
Public Class Painel_Faturamento
    Private _X_Clientes As Boolean = False
    Public Property X_Clientes() As Boolean
        Get
            Return _X_Clientes
        End Get
        Set(ByVal value As Boolean)
            _X_Clientes = value
        End Set
    End Property
    Private _X_Produtos As Boolean = False
    Public Property X_Produtos() As Boolean
        Get
            Return _X_Produtos
        End Get
        Set(ByVal value As Boolean)
            _X_Produtos = value
        End Set
    End Property
    Private _X_Prazo_AVista As Boolean = False
    Public Property X_Prazo_AVista() As Boolean
        Get
            Return _X_Prazo_AVista
        End Get
        Set(ByVal value As Boolean)
            _X_Prazo_AVista = value
        End Set
    End Property
    Private _X_Forma_Pgto As Boolean = False
    Public Property X_Forma_Pgto() As Boolean
        Get
            Return _X_Forma_Pgto
        End Get
        Set(ByVal value As Boolean)
            _X_Forma_Pgto = value
        End Set
    End Property
    Private _X_Periodo As Boolean = False
    Public Property X_Periodos() As Boolean
        Get
            Return _X_Periodo
        End Get
        Set(ByVal value As Boolean)
            _X_Periodo = value
        End Set
    End Property
    Private _X_Estados As Boolean = False
    Public Property X_Estados() As Boolean
        Get
            Return _X_Estados
        End Get
        Set(ByVal value As Boolean)
            _X_Estados = value
        End Set
    End Property
    Private _X_Cidades As Boolean = False
    Public Property X_Cidades() As Boolean
        Get
            Return _X_Cidades
        End Get
        Set(ByVal value As Boolean)
            _X_Cidades = value
        End Set
    End Property
    Private _X_VENDEDORES As Boolean = False
    Public Property X_Vendedores() As Boolean
        Get
            Return _X_VENDEDORES
        End Get
        Set(ByVal value As Boolean)
            _X_VENDEDORES = value
        End Set
    End Property
End Class
