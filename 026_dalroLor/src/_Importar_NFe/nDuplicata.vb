' Holds one invoice installment as text: its number, due date, amount and a key. The due date is
' kept unparsed.
Namespace _Importar_NFe
    Public Class nDuplicata
        Public _nDup As String
        Public _dVenc As String
        Public _vDup As String
        Public _nChave As String
        ''' <summary> The invoice this installment belongs to. </summary>
        Public Property NotaPai As nNFe


        ''' <summary>
        ''' This key is separate storage, and nothing here fills it from NotaPai.
        ''' </summary>
        Public Property nChave() As String
            Get
                Return Me._nChave
            End Get
            Set(ByVal Value As String)
                Me._nChave = Value
            End Set
        End Property

        Public Property nDup() As String
            Get
                Return Me._nDup
            End Get
            Set(ByVal Value As String)
                Me._nDup = Value
            End Set
        End Property

        Public Property dVenc() As String
            Get
                Return Me._dVenc
            End Get
            Set(ByVal Value As String)
                Me._dVenc = Value
            End Set
        End Property

        ''' <summary>
        ''' Only this setter ignores Nothing; the others store it. There is no initialiser, so the
        ''' amount still reads Nothing until a non-null value is assigned.
        ''' </summary>
        Public Property vDup() As String
            Get
                Return Me._vDup
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vDup = Value
            End Set
        End Property

    End Class
End Namespace
