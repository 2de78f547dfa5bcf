''' <summary>
''' Holds seven independent Boolean switches: X_ContasAReceber, X_ContasAPagar,
''' X_PrazoMedioRecebimento, X_PrazoMedioPagamento, X_BoletosEmitidos, X_ChequesRecebidos and
''' X_ChequesEmitidos. Each is backed by a private field that starts False and shares the property's
''' name with a leading underscore, so a new instance has every switch off. The getters and setters
''' only store and return values, with no validation or side effects, so setting one switch never
''' changes another and any combination is allowed.
''' </summary>
Public Class Painel_Financeiro
    Private _X_ContasAReceber As Boolean = False
    Public Property X_ContasAReceber() As Boolean
        Get
            Return _X_ContasAReceber
        End Get
        Set(ByVal value As Boolean)
            _X_ContasAReceber = value
        End Set
    End Property
    Private _X_ContasAPagar As Boolean = False
    Public Property X_ContasAPagar() As Boolean
        Get
            Return _X_ContasAPagar
        End Get
        Set(ByVal value As Boolean)
            _X_ContasAPagar = value
        End Set
    End Property
    Private _X_PrazoMedioRecebimento As Boolean = False
    Public Property X_PrazoMedioRecebimento() As Boolean
        Get
            Return _X_PrazoMedioRecebimento
        End Get
        Set(ByVal value As Boolean)
            _X_PrazoMedioRecebimento = value
        End Set
    End Property
    Private _X_PrazoMedioPagamento As Boolean = False
    Public Property X_PrazoMedioPagamento() As Boolean
        Get
            Return _X_PrazoMedioPagamento
        End Get
        Set(ByVal value As Boolean)
            _X_PrazoMedioPagamento = value
        End Set
    End Property
    Private _X_BoletosEmitidos As Boolean = False
    Public Property X_BoletosEmitidos() As Boolean
        Get
            Return _X_BoletosEmitidos
        End Get
        Set(ByVal value As Boolean)
            _X_BoletosEmitidos = value
        End Set
    End Property
    Private _X_ChequesRecebidos As Boolean = False
    Public Property X_ChequesRecebidos() As Boolean
        Get
            Return _X_ChequesRecebidos
        End Get
        Set(ByVal value As Boolean)
            _X_ChequesRecebidos = value
        End Set
    End Property
    Private _X_ChequesEmitidos As Boolean = False
    Public Property X_ChequesEmitidos() As Boolean
        Get
            Return _X_ChequesEmitidos
        End Get
        Set(ByVal value As Boolean)
            _X_ChequesEmitidos = value
        End Set
    End Property
End Class
