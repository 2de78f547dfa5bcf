' Every figure here is a separate string with its own guarded backing field. No member parses,
' computes or cross-checks another: vICMS is not derived from vBC and pICMS, so a consumer has to
' convert and reconcile them itself. Because the guard rejects only Nothing, an object filled from
' several elements in turn keeps, for each figure, the last non-Nothing value assigned to it.
Namespace _Importar_NFe
    ''' <summary>
    ''' One item's ICMS group, read from whichever ICMSxx/ICMSSNxxx/ICMSPart/ICMSST element the item
    ''' carries. orig, CST, CSOSN, modBC and modBCST keep Nothing when absent; the values default to
    ''' "0", and setting Nothing keeps the current value.
    ''' </summary>
    Public Class nIcms
        ''' <summary>
        ''' Unlike the figures below, these five are not guarded, so assigning Nothing overwrites a
        ''' code already set. CST and CSOSN are independent properties, so both may be filled or
        ''' both left Nothing, and a consumer has to check each.
        ''' </summary>
        Public Property orig As String
        Public Property CST As String
        Public Property CSOSN As String
        Public Property modBC As String
        Public Property modBCST As String

        ''' <summary>
        ''' Own-operation base, rate and value are stored as given. For vBC "100" and pICMS "18",
        ''' vICMS stays "0" unless the caller also assigns "18.00".
        ''' </summary>
        Private _vBC As String = "0"
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                ' The check is on the reference only. vBC = "" yields "" rather than "0", while
                ' vBC = Nothing after "250.00" leaves "250.00".
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property
        Private _pICMS As String = "0"
        Public Property pICMS() As String
            Get
                Return Me._pICMS
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pICMS = Value
            End Set
        End Property
        Private _vICMS As String = "0"
        Public Property vICMS() As String
            Get
                Return Me._vICMS
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMS = Value
            End Set
        End Property
        ''' <summary>
        ''' pMVAST, pRedBCST, vBCST and vICMSST form the ST group. Like all the figures, each is
        ''' independent of the others and of the own-operation group.
        ''' </summary>
        Private _pMVAST As String = "0"
        Public Property pMVAST() As String
            Get
                Return Me._pMVAST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pMVAST = Value
            End Set
        End Property
        Private _pRedBCST As String = "0"
        Public Property pRedBCST() As String
            Get
                Return Me._pRedBCST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pRedBCST = Value
            End Set
        End Property
        Private _vBCST As String = "0"
        Public Property vBCST() As String
            Get
                Return Me._vBCST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBCST = Value
            End Set
        End Property
        Private _vICMSST As String = "0"
        Public Property vICMSST() As String
            Get
                Return Me._vICMSST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMSST = Value
            End Set
        End Property
        ''' <summary>
        ''' pRedBC sits apart from vBC: the base is whatever the caller stored in vBC and is never
        ''' reduced here.
        ''' </summary>
        Private _pRedBC As String = "0"
        Public Property pRedBC() As String
            Get
                Return Me._pRedBC
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pRedBC = Value
            End Set
        End Property
        ''' <summary>
        ''' vBCSTRet, vICMSSTRet and vICMSSubstituto are separate from vBCST and vICMSST. A retained
        ''' value and a charged value can therefore both be non-zero on one object.
        ''' </summary>
        Private _vBCSTRet As String = "0"
        Public Property vBCSTRet() As String
            Get
                Return Me._vBCSTRet
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBCSTRet = Value
            End Set
        End Property
        Private _vICMSSTRet As String = "0"
        Public Property vICMSSTRet() As String
            Get
                Return Me._vICMSSTRet
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMSSTRet = Value
            End Set
        End Property
        Private _vICMSSubstituto As String = "0"
        Public Property vICMSSubstituto() As String
            Get
                Return Me._vICMSSubstituto
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMSSubstituto = Value
            End Set
        End Property
        Private _pICMSST As String = "0"
        Public Property pICMSST() As String
            Get
                Return Me._pICMSST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pICMSST = Value
            End Set
        End Property
        ''' <summary>
        ''' An item without these fields reads as "0", not Nothing, so from this object alone a
        ''' consumer cannot tell an absent figure from a real zero.
        ''' </summary>
        Private _pCredSN As String = "0"
        Public Property pCredSN() As String
            Get
                Return Me._pCredSN
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pCredSN = Value
            End Set
        End Property
        Private _vCredSN As String = "0"
        Public Property vCredSN() As String
            Get
                Return Me._vCredSN
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vCredSN = Value
            End Set
        End Property
        ''' <summary>
        ''' vFCP/pFCP, vFCPST/pFCPST and the retained pair below are six independent strings. None
        ''' is computed from vBC or vBCST.
        ''' </summary>
        Private _vFCP As String = "0"
        Public Property vFCP() As String
            Get
                Return Me._vFCP
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vFCP = Value
            End Set
        End Property
        Private _pFCP As String = "0"
        Public Property pFCP() As String
            Get
                Return Me._pFCP
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pFCP = Value
            End Set
        End Property
        Private _vFCPST As String = "0"
        Public Property vFCPST() As String
            Get
                Return Me._vFCPST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vFCPST = Value
            End Set
        End Property
        Private _pFCPST As String = "0"
        Public Property pFCPST() As String
            Get
                Return Me._pFCPST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pFCPST = Value
            End Set
        End Property
        ''' <summary>
        ''' pST stands alone, with no link to pICMSST.
        ''' </summary>
        Private _pST As String = "0"
        Public Property pST() As String
            Get
                Return Me._pST
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pST = Value
            End Set
        End Property
        Private _pFCPSTRet As String = "0"
        Public Property pFCPSTRet() As String
            Get
                Return Me._pFCPSTRet
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pFCPSTRet = Value
            End Set
        End Property
        Private _vFCPSTRet As String = "0"
        Public Property vFCPSTRet() As String
            Get
                Return Me._vFCPSTRet
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vFCPSTRet = Value
            End Set
        End Property
        ''' <summary>
        ''' vICMSDeson is kept as a plain figure; nothing here subtracts it from vICMS.
        ''' </summary>
        Private _vICMSDeson As String = "0"
        Public Property vICMSDeson() As String
            Get
                Return Me._vICMSDeson
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vICMSDeson = Value
            End Set
        End Property
    End Class
End Namespace
