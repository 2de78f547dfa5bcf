' Holds the IPI figures of one invoice item as text. It covers a taxed group with base, rate and
' amount, and a group that carries only the code, plus per-unit figures, a returned amount and a
' flag. Numeric fields start as "0", and all of them except the returned amount ignore Nothing.
Namespace _Importar_NFe
    Public Class nIpi

        ''<IPI>
        ''   <IPITrib>
        ''       <CST>00</CST>
        ''       <vBC>22.06</vBC>
        ''       <pIPI>5.00</pIPI>
        ''       <vIPI>1.10</vIPI>     
        ''   </IPITrib> 
        '' </IPI>

        ''<IPINT>
        ''    <CST>52</CST> -> 01, 02,03, 04, 05, 49, 50, 51, 52, 53, 54, 55
        '' </IPINT>

        Public _CST As String
        ''' <summary>
        ''' The code has no default and its setter accepts Nothing, so it reads Nothing until
        ''' assigned.
        ''' </summary>
        Public Property CST() As String
            Get
                Return Me._CST
            End Get
            Set(ByVal Value As String)
                Me._CST = Value
            End Set
        End Property

        Public _vBC As String = 0
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property

        Public _pIPI As String = 0
        Public Property pIPI() As String
            Get
                Return Me._pIPI
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._pIPI = Value
            End Set
        End Property


        Public _qUnid As String = 0
        Public Property qUnid() As String
            Get
                Return Me._qUnid
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._qUnid = Value
            End Set
        End Property

        Public _vUnid As String = 0
        Public Property vUnid() As String
            Get
                Return Me._vUnid
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vUnid = Value
            End Set
        End Property

        Public _vIPI As String = 0
        Public Property vIPI() As String
            Get
                Return Me._vIPI
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vIPI = Value
            End Set
        End Property


        ''' <summary>
        ''' The flag is kept as a Boolean and exposed only through the text property below, so it
        ''' reads "False" until set.
        ''' </summary>
        Private _tipoIPI As Boolean = False
        Public Property TipoIPI() As String
            Get
                Return CStr(Me._tipoIPI)
            End Get
            Set(ByVal Value As String)
                ' CBool converts the text. "True" or "False" work in any letter case; numeric text
                ' also works, with "0" giving False and "1" or "2" giving True. Other text throws
                ' InvalidCastException.
                Me._tipoIPI = CBool(Value)
            End Set
        End Property

        Public _vIpiDevol As String = 0
        Public Property vIPIDevol() As String
            Get
                Return Me._vIpiDevol
            End Get
            Set(ByVal Value As String)
                ' Unlike the setters above, this one stores Nothing, which replaces the "0"
                ' default.
                Me._vIpiDevol = Value
            End Set
        End Property
    End Class

End Namespace
