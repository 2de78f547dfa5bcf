' Holds one item's IBS/CBS figures as text, each numeric figure behind its own private field and a
' setter that tests only for Nothing. A caller can therefore assign a lookup result that may be
' Nothing without testing it first. The four code properties have no such guard. No member parses,
' validates or derives anything. The state, municipal, CBS and regular groups are parallel sets of
' strings that a consumer must convert and relate itself.
Namespace _Importar_NFe
    ''' <summary>
    ''' One item's IBS/CBS group (tax reform, IBSCBS): CST and cClassTrib, the base, the state IBS
    ''' (gIBSUF), municipal IBS (gIBSMun) and CBS (gCBS) rates, reductions and values, and the regular
    ''' taxation (gTribRegular). Values default to "0", and setting Nothing keeps the current value.
    ''' </summary>
    Public Class nCbsIbs
        ''' <summary>
        ''' CST and cClassTrib, like their regular counterparts below, have no backing field or
        ''' guard. They start as Nothing, and assigning Nothing clears them. A consumer has to test
        ''' them for Nothing rather than expect "0".
        ''' </summary>
        Public Property CST As String
        Public Property cClassTrib As String
        Public Property CSTRegular As String
        Public Property cClassTribRegular As String

        ''' <summary>
        ''' The initial value is the literal string "0", not a number, so a consumer that formats or
        ''' sums it must convert it. Whatever decimal style the caller stores (for example
        ''' "1234.50") is kept exactly as given.
        ''' </summary>
        Private _vBC As String = "0"
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                ' The test is on the reference only, so an empty string passes it and replaces the
                ' field. After vBC = "100.00" then vBC = Nothing the value is still "100.00",
                ' while vBC = "" leaves an empty string rather than "0".
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property
        ''' <summary>
        ''' State IBS group: rate, reduction, effective rate and value are stored independently.
        ''' Changing pIbsEstadual does not touch pAliquotaEfetivaIbsEstadual or vIbsEstadual, so
        ''' each must be assigned from the source.
        ''' </summary>
        Private _pIbsEstadual As String = "0"
        Public Property pIbsEstadual() As String
            Get
                Return Me._pIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pIbsEstadual = Value
            End Set
        End Property
        Private _pReducaoAliquotaIbsEstadual As String = "0"
        Public Property pReducaoAliquotaIbsEstadual() As String
            Get
                Return Me._pReducaoAliquotaIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pReducaoAliquotaIbsEstadual = Value
            End Set
        End Property
        Private _pAliquotaEfetivaIbsEstadual As String = "0"
        Public Property pAliquotaEfetivaIbsEstadual() As String
            Get
                Return Me._pAliquotaEfetivaIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaIbsEstadual = Value
            End Set
        End Property
        Private _vIbsEstadual As String = "0"
        Public Property vIbsEstadual() As String
            Get
                Return Me._vIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vIbsEstadual = Value
            End Set
        End Property
        ''' <summary>
        ''' Municipal IBS group follows the same four-field pattern, with the same independence as
        ''' the state group above.
        ''' </summary>
        Private _pIbsMunicipal As String = "0"
        Public Property pIbsMunicipal() As String
            Get
                Return Me._pIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pIbsMunicipal = Value
            End Set
        End Property
        Private _pReducaoAliquotaIbsMunicipal As String = "0"
        Public Property pReducaoAliquotaIbsMunicipal() As String
            Get
                Return Me._pReducaoAliquotaIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pReducaoAliquotaIbsMunicipal = Value
            End Set
        End Property
        Private _pAliquotaEfetivaIbsMunicipal As String = "0"
        Public Property pAliquotaEfetivaIbsMunicipal() As String
            Get
                Return Me._pAliquotaEfetivaIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaIbsMunicipal = Value
            End Set
        End Property
        Private _vIbsMunicipal As String = "0"
        Public Property vIbsMunicipal() As String
            Get
                Return Me._vIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vIbsMunicipal = Value
            End Set
        End Property
        ''' <summary>
        ''' CBS group: again rate, reduction, effective rate and value, with no link between them.
        ''' </summary>
        Private _pCbs As String = "0"
        Public Property pCbs() As String
            Get
                Return Me._pCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pCbs = Value
            End Set
        End Property
        Private _pReducaoAliquotaCbs As String = "0"
        Public Property pReducaoAliquotaCbs() As String
            Get
                Return Me._pReducaoAliquotaCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pReducaoAliquotaCbs = Value
            End Set
        End Property
        Private _pAliquotaEfetivaCbs As String = "0"
        Public Property pAliquotaEfetivaCbs() As String
            Get
                Return Me._pAliquotaEfetivaCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaCbs = Value
            End Set
        End Property
        Private _vCbs As String = "0"
        Public Property vCbs() As String
            Get
                Return Me._vCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vCbs = Value
            End Set
        End Property
        ''' <summary>
        ''' Regular-taxation figures are an effective rate and a tax value per tax, kept apart from
        ''' the figures above. They are separate from CSTRegular and cClassTribRegular, which,
        ''' unlike these six fields, start as Nothing.
        ''' </summary>
        Private _pAliquotaEfetivaRegularIbsEstadual As String = "0"
        Public Property pAliquotaEfetivaRegularIbsEstadual() As String
            Get
                Return Me._pAliquotaEfetivaRegularIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaRegularIbsEstadual = Value
            End Set
        End Property
        Private _vTributoRegularIbsEstadual As String = "0"
        Public Property vTributoRegularIbsEstadual() As String
            Get
                Return Me._vTributoRegularIbsEstadual
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vTributoRegularIbsEstadual = Value
            End Set
        End Property
        Private _pAliquotaEfetivaRegularIbsMunicipal As String = "0"
        Public Property pAliquotaEfetivaRegularIbsMunicipal() As String
            Get
                Return Me._pAliquotaEfetivaRegularIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaRegularIbsMunicipal = Value
            End Set
        End Property
        Private _vTributoRegularIbsMunicipal As String = "0"
        Public Property vTributoRegularIbsMunicipal() As String
            Get
                Return Me._vTributoRegularIbsMunicipal
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vTributoRegularIbsMunicipal = Value
            End Set
        End Property
        Private _pAliquotaEfetivaRegularCbs As String = "0"
        Public Property pAliquotaEfetivaRegularCbs() As String
            Get
                Return Me._pAliquotaEfetivaRegularCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pAliquotaEfetivaRegularCbs = Value
            End Set
        End Property
        Private _vTributoRegularCbs As String = "0"
        Public Property vTributoRegularCbs() As String
            Get
                Return Me._vTributoRegularCbs
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vTributoRegularCbs = Value
            End Set
        End Property
    End Class
End Namespace
