''' <summary>
''' Holds one order item's keys (pedido, item, empresa, filial) and tax amounts, and passes itself
''' as the IPedido argument to tax calculators. ObterValorISS rejects the item when any of the four
''' keys is zero. It then links ISSDaFilial to ISSDoCadastro and ISSDoCadastro to ISSDaCidade
''' through Proximo, and asks the first link for the amount with Me, so how the chain falls through
''' is left to those classes. Any failure, including the zero-key check, is logged through
''' Trata_Erros and yields 0, and the amount is returned rather than stored in ISS. ObterValorCsll,
''' ObterValorInss and ObterValorIrrf return 0 unconditionally, typed as Object.
''' </summary>
Public Class Impostos
    Implements Imposto.[Interface].IPedido


#Region "Declarações"

    Private _Pedido As Integer
    Private _Item As Integer
    Private _Empresa As Integer
    Private _Filial As Integer
    Private _ISS As Double
    Private _CSLL As Double
    Private _INSS As Double
    Private _IRRF As Double



#End Region

#Region "Propriedades"

    Public Property Pedido As Integer Implements Imposto.[Interface].IPedido.Pedido
        Get
            Return _Pedido
        End Get
        Set(ByVal Value As Integer)
            _Pedido = Value
        End Set
    End Property

    Public Property Item As Integer Implements Imposto.[Interface].IPedido.Item
        Get
            Return _Item
        End Get
        Set(ByVal Value As Integer)
            _Item = Value
        End Set
    End Property

    Public Property Empresa As Integer Implements Imposto.[Interface].IPedido.Empresa
        Get
            Return _Empresa
        End Get
        Set(ByVal Value As Integer)
            _Empresa = Value
        End Set
    End Property

    Public Property Filial As Integer Implements Imposto.[Interface].IPedido.Filial
        Get
            Return _Filial
        End Get
        Set(ByVal Value As Integer)
            _Filial = Value
        End Set
    End Property

    Public Property ISS As Double Implements Imposto.[Interface].IPedido.ISS
        Get
            Return _ISS
        End Get
        Set(ByVal value As Double)
            _ISS = value
        End Set
    End Property

    Public Property CSLL As Double Implements Imposto.[Interface].IPedido.CSLL
        Get
            Return _CSLL
        End Get
        Set(value As Double)
            _CSLL = value
        End Set
    End Property

    Public Property INSS As Double Implements Imposto.[Interface].IPedido.INSS
        Get
            Return _INSS
        End Get
        Set(value As Double)
            _INSS = value
        End Set
    End Property

    Public Property IRRF As Double Implements Imposto.[Interface].IPedido.IRRF
        Get
            Return _IRRF
        End Get
        Set(value As Double)
            _IRRF = value
        End Set
    End Property

#End Region

#Region "Construtores"

    Sub New()

    End Sub

    Sub New(ByVal Cd_Pedido As Integer, ByVal Cd_Item As Integer, ByVal Cd_Empresa As Integer, ByVal Cd_Filial As Integer)
        Me.Pedido = Cd_Pedido
        Me.Item = Cd_Item
        Me.Empresa = Cd_Empresa
        Me.Filial = Cd_Filial
    End Sub

#End Region

#Region "Métodos"

    Function ObterValorISS() As Double
        Dim valorImposto As Double
        Dim ISSVerificacao As Imposto.[Interface].IImposto = New ISSDaFilial
        Dim ISSCadastro As Imposto.[Interface].IImposto = New ISSDoCadastro
        Dim ISSCidade As Imposto.[Interface].IImposto = New ISSDaCidade

        Try
            If IsNothing(Pedido) = True Or Pedido = 0 Or
               IsNothing(Item) = True Or Item = 0 Or
               IsNothing(Empresa) = True Or Empresa = 0 Or
               IsNothing(Filial) = True Or Filial = 0 Then
                Throw New ArgumentException("Erro: " & System.Reflection.MethodInfo.GetCurrentMethod.ToString _
                                            & New ArgumentException().Message)
            End If

            ' *** Setar primeiro imposto obrigatório ***
            ISSVerificacao.Proximo = ISSCadastro
            ISSCadastro.Proximo = ISSCidade

            valorImposto = ISSVerificacao.ObterImposto(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

        Return valorImposto
    End Function

    Function ObterValorCsll()
        Return 0
    End Function

    Function ObterValorInss()
        Return 0
    End Function

    Function ObterValorIrrf()
        Return 0
    End Function

#End Region

End Class
