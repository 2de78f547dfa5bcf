' Holds the PIS figures of one invoice item as text, in one class that serves several group
' shapes. Ad-valorem groups use the code, base, rate and amount; quantity-based groups use the
' quantity base and per-unit rate.
Namespace _Importar_NFe
    Public Class nPis
        '<PISOutr>
        ' <CST>99</CST>
        ' <vBC>10000.00</vBC>
        ' <pPIS>0.65</pPIS>
        ' <vPIS>65.00</vPIS>
        '</PISOutr> 

        '<PISNT>
        '  <CST>04</CST> => 04,05,06, 07, 08, 09
        '</PISNT>

        '<PISQtde>
        ' <CST>03</CST>
        '  <qBCProd>500.0000</qBCProd>
        '  <vAliqProd>1.2000</vAliqProd>
        '  <vPIS>60.00</vPIS>
        '</PISQtde>

        Public _CST As String
        ''' <summary>
        ''' The code is the only member with no default, and its setter stores Nothing as given.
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
        ''' A group that carries only the code leaves every figure at "0", which reads the same as a
        ''' zero that was actually stated.
        ''' </summary>
        Public _vBC As String = 0
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property

        Public _pPIS As String = 0
        Public Property pPIS() As String
            Get
                Return Me._pPIS
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pPIS = Value
            End Set
        End Property


        Public _vPIS As String = 0
        Public Property vPIS() As String
            Get
                Return Me._vPIS
            End Get
            Set(ByVal Value As String)
                ' Skipping Nothing keeps the earlier value. If the same object is filled from two
                ' groups, it keeps whichever non-null value came last.
                If Value IsNot Nothing Then Me._vPIS = Value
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
