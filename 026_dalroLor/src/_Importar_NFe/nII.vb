' Holds the four import duty figures of one invoice item as text. Each starts as "0" and keeps
' that value, or its last value, when Nothing is assigned, so reading a figure that was never
' supplied gives "0".
Namespace _Importar_NFe
    Public Class nII

        ''' <summary>
        ''' _    II 30-06 Imposto de Importação
        ''' </summary>       
        '<II>
        '  <vBC>5000.00</vBC>
        '  <vDespAdu>150.00</vDespAdu> 
        '  <vII>800.00</vII>
        '  <vIOF>25.00</vIOF>
        '</II>

        Public _vBC As String = 0
        ''' <summary>
        ''' The numbers are held as read, for example "5000.00", and are never converted. Any
        ''' arithmetic must parse them first, with a known decimal separator.
        ''' </summary>
        Public Property vBC() As String
            Get
                Return Me._vBC
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vBC = Value
            End Set
        End Property

        Public _vDespAdu As String = 0
        Public Property vDespAdu() As String
            Get
                Return Me._vDespAdu
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vDespAdu = Value
            End Set
        End Property

        Public _vII As String = 0
        Public Property vII() As String
            Get
                Return Me._vII
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vII = Value
            End Set
        End Property

        Public _vIOF As String = 0
        Public Property vIOF() As String
            Get
                Return Me._vIOF
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then Me._vIOF = Value
            End Set
        End Property

    End Class

End Namespace
