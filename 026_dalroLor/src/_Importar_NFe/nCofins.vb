' Holds the COFINS tax figures of one invoice item as text: a code, a base, a rate and an amount,
' plus a quantity base and a per-unit rate. Values are stored exactly as read, without parsing, so
' "4.0900" keeps its trailing zeros.
Namespace _Importar_NFe
    Public Class nCofins

        ''<COFINSOutr>
        ''     <CST>98</CST>
        ''     <vBC>42.35</vBC>
        ''     <pCOFINS>4.0900</pCOFINS>
        ''     <vCOFINS>1.73</vCOFINS>
        ''</COFINSOutr>

        Public _CST As String
        ''' <summary>
        ''' The code has no default, and unlike the figures below its setter accepts Nothing.
        ''' </summary>
        Public Property CST() As String
            Get
                Return Me._CST
            End Get
            Set(ByVal Value As String)
                Me._CST = Value
            End Set
        End Property


        ''' <summary>
        ''' Assigning the number 0 to a String field stores "0", so a figure that is never supplied
        ''' reads "0" rather than Nothing.
        ''' </summary>
        Public _vBC As String = 0
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                ' Ignoring Nothing keeps either the "0" default or the last value, so assigning
                ' Nothing cannot blank the figure.
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property

        Public _pCOFINS As String = 0
        Public Property pCOFINS() As String
            Get
                Return Me._pCOFINS
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pCOFINS = Value
            End Set
        End Property


        Public _vCOFINS As String = 0
        Public Property vCOFINS() As String
            Get
                Return Me._vCOFINS
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vCOFINS = Value
            End Set
        End Property


        Public _qBCProd As String = 0
        Public Property qBCProd() As String
            Get
                Return Me._qBCProd
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._qBCProd = Value
            End Set
        End Property

        Public _vAliqProd As String = 0
        Public Property vAliqProd() As String
            Get
                Return Me._vAliqProd
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vAliqProd = Value
            End Set
        End Property


    End Class

End Namespace
