' Holds the ISSQN service-tax figures of one invoice item as text. The base, rate and amount start
' as "0" and ignore Nothing; the three codes start as Nothing and accept it.
Namespace _Importar_NFe
    Public Class nIssqn
        ''  <ISSQN>
        ''   <vBC/>
        ''   <vAliq/>
        ''   <vISSQN/>
        ''   <cMunFG/>
        ''   <cListServ/>
        ''  </ISSQN>

        Public _vBC As String = 0
        ''' <summary>
        ''' A Nothing value leaves "0" or the previous figure in place. An empty string is not
        ''' Nothing, so it is stored as is.
        ''' </summary>
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property

        Public _vAliq As String = 0
        Public Property vAliq() As String
            Get
                Return Me._vAliq
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vAliq = Value
            End Set
        End Property


        Public _vISSQN As String = 0
        Public Property vISSQN() As String
            Get
                Return Me._vISSQN
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vISSQN = Value
            End Set
        End Property


        ''' <summary>
        ''' The codes keep their text exactly as given, leading zeros included, because nothing
        ''' converts them.
        ''' </summary>
        Public _cMunFG As String
        Public Property cMunFG() As String
            Get
                Return Me._cMunFG
            End Get
            Set(ByVal Value As String)
                Me._cMunFG = Value
            End Set
        End Property

        Public _cListServ As String
        Public Property cListServ() As String
            Get
                Return Me._cListServ
            End Get
            Set(ByVal Value As String)
                Me._cListServ = Value
            End Set
        End Property

        ''' <summary>
        ''' cSitTrib is stored like the other codes, with no default.
        ''' </summary>
        Public _cSitTrib As String
        Public Property cSitTrib() As String
            Get
                Return Me._cSitTrib
            End Get
            Set(ByVal Value As String)
                Me._cSitTrib = Value
            End Set
        End Property

    End Class
End Namespace
