' Holds the invoice totals as text: goods, services, freight, insurance, other charges, discount,
' exempted ICMS, FCP and the grand total, plus a nested group of IBS and CBS totals. Nothing here
' sums or checks the figures; each is stored as supplied.
Namespace _Importar_NFe
    Public Class nTotal
        ''' <summary>
        ''' These fields have no initialiser, so an unset total reads Nothing. This differs from the
        ''' tax classes, whose figures start at "0".
        ''' </summary>
        Private _vTotal As String
        Private _vFrete As String
        Private _vSeg As String
        Private _vOutro As String
        Private _vDesc As String
        ''' <summary> NF-e Versão 3.10 Totalizador para o DANFE </summary>
        Private _vProd As String
        Private _vServ As String
        Private _vFcpSt As String
        Private _vICMSDeson As String

        ''' <summary>
        ''' This is created with each instance, so TotalIbsCbs can be filled without first checking
        ''' it for Nothing.
        ''' </summary>
        Private _TotalIbsCbs As New nTotalIbsCbs

        Public Property vTotal() As String
            Get
                Return Me._vTotal
            End Get
            Set(ByVal Value As String)
                ' Skipping Nothing keeps the previous value. An empty string is not Nothing, so it
                ' is stored and replaces that value.
                If Value IsNot Nothing Then Me._vTotal = Value
            End Set
        End Property

        Public Property vFrete() As String
            Get
                Return Me._vFrete
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vFrete = Value
            End Set
        End Property

        Public Property vSeg() As String
            Get
                Return Me._vSeg
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vSeg = Value
            End Set
        End Property

        Public Property vOutro() As String
            Get
                Return Me._vOutro
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vOutro = Value
            End Set
        End Property

        Public Property vDesc() As String
            Get
                Return Me._vDesc
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vDesc = Value
            End Set
        End Property

        Public Property vProd() As String
            Get
                Return Me._vProd
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vProd = Value
            End Set
        End Property

        Public Property vServ() As String
            Get
                Return Me._vServ
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vServ = Value
            End Set
        End Property

        Public Property vFcpSt() As String
            Get
                Return Me._vFcpSt
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vFcpSt = Value
            End Set
        End Property

        Public Property vICMSDeson() As String
            Get
                Return Me._vICMSDeson
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMSDeson = Value
            End Set
        End Property

        Public Property TotalIbsCbs() As nTotalIbsCbs
            Get
                Return Me._TotalIbsCbs
            End Get
            Set(ByVal value As nTotalIbsCbs)
                ' The setter accepts any object, Nothing included. After Nothing is assigned,
                ' reading a field through TotalIbsCbs throws NullReferenceException.
                Me._TotalIbsCbs = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups the IBS and CBS totals as public text fields, each starting as "0". First come the
    ''' base and the state, municipal and overall IBS figures with deferral, returned tax and
    ''' presumed credit; then the same kinds of figure for CBS; then the single-phase amounts.
    ''' </summary>
    Public Class nTotalIbsCbs
        ''' <summary>
        ''' Every field is public with no property, so any value, Nothing included, can be written
        ''' directly and replaces the "0".
        ''' </summary>
        Public vBCIBSCBS As String = 0
        Public vTotalDiferimentoIbsEstadual As String = 0
        Public vTotalDevolucaoTributoIbsEstadual As String = 0
        Public vTotalIbsEstadual As String = 0
        Public vTotalDiferimentoIbsMunicipal As String = 0
        Public vTotalDevolucaoTributoIbsMunicipal As String = 0
        Public vTotalIbsMunicipal As String = 0
        ''' <summary>
        ''' vTotalIbs is stored independently of the state and municipal totals. No code here adds
        ''' them, so whether they agree depends on the source.
        ''' </summary>
        Public vTotalIbs As String = 0
        Public vTotalCreditoPresumidoIbs As String = 0
        Public vCredPresCondSusIbs As String = 0

        ''' <summary>
        ''' The CBS fields mirror the IBS ones, without a state or municipal split.
        ''' </summary>
        Public vTotalDiferimentoCbs As String = 0
        Public vTotalDevolucaoTributoCbs As String = 0
        Public vTotalCbs As String = 0
        Public vTotalCreditoPresumidoCbs As String = 0
        Public vCredPresCondSusCbs As String = 0

        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vIbsMono As String = 0
        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vCbsMono As String = 0
        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vIbsMonoReten As String = 0
        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vCbsMonoReten As String = 0
        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vIbsMonoRet As String = 0
        ''' <summary>Informações relativas ao IBS e CBS em operações com imposto monofásico.</summary>
        Public vCbsMonoRet As String = 0

    End Class
End Namespace
