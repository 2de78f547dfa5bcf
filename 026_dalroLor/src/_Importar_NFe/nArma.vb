' Holds the weapon details of an invoice item as four texts. Each one can be reached both through
' a public backing field and through a property with the same name minus the underscore.
Namespace _Importar_NFe
    Public Class nArma
        ''' <summary> NF-e Versão 2.00 </summary>
        Public _tpArma As String
        Public _nSerie As String
        Public _nCano As String
        Public _descr As String

        ''' <summary>
        ''' Like the other three setters, this one stores any value unchecked, Nothing included. The
        ''' field has no initialiser, so an unset detail reads Nothing.
        ''' </summary>
        Public Property tpArma() As String
            Get
                Return Me._tpArma
            End Get
            Set(ByVal Value As String)
                Me._tpArma = Value
            End Set
        End Property

        Public Property nSerie() As String
            Get
                Return Me._nSerie
            End Get
            Set(ByVal Value As String)
                Me._nSerie = Value
            End Set
        End Property

        Public Property nCano() As String
            Get
                Return Me._nCano
            End Get
            Set(ByVal Value As String)
                Me._nCano = Value
            End Set
        End Property

        Public Property descr() As String
            Get
                Return Me._descr
            End Get
            Set(ByVal Value As String)
                Me._descr = Value
            End Set
        End Property
    End Class
End Namespace
