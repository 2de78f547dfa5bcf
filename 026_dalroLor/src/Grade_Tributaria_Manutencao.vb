''' <summary>
''' Holds one entry with an index, a display description, a table column name and a data-type text,
''' all as plain get/set properties. A parameterless instance starts with Indice 0, Descricao Nenhum
''' and empty strings, and the four-argument constructor assigns all four values.
''' </summary>
Public Class Grade_Tributaria_Manutencao
    Protected _Indice As Integer = 0
    Protected _Descricao As String = "Nenhum"
    Protected _Ds_Campo_Tabela As String = ""
    Protected _Tipo_De_Dado As String = ""
    Public Property Indice() As Integer
        Get
            Return _Indice
        End Get
        Set(value As Integer)
            _Indice = value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property
    Public Property Ds_Campo_Tabela() As String
        Get
            Return _Ds_Campo_Tabela
        End Get
        Set(value As String)
            _Ds_Campo_Tabela = value
        End Set
    End Property
    Public Property Tipo_De_Dado() As String
        Get
            Return _Tipo_De_Dado
        End Get
        Set(value As String)
            _Tipo_De_Dado = value
        End Set
    End Property
    Public Sub New()

    End Sub
    Public Sub New(Indice As Integer, Descricao As String, Ds_Campo_Tabela As String, Tipo_De_Dado As String)

        ' Any exception raised while assigning is replaced by an ArgumentException with a fixed
        ' message, and the original exception is not attached as its inner exception.
        Try
            Me.Indice = Indice
            Me.Descricao = Descricao
            Me.Ds_Campo_Tabela = Ds_Campo_Tabela
            Me.Tipo_De_Dado = Tipo_De_Dado
        Catch ex As Exception
            Throw New ArgumentException("Existe algum valor nulo que não é permitido.")
        End Try

    End Sub
End Class
