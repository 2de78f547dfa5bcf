''' <summary>
''' Stateless factory. Builds a CamposObrigatorios from the four values with one object initializer.
''' </summary>
Public Class CamposObrigatoriosFactory
    Public Sub New()
    End Sub
    ''' <summary>
    ''' CRIAR TABELA CAMPOS OBRIGATÓRIOS
    ''' </summary>
    ''' <param name="id">Codigo do MenuItem relacionado com o codigo do campo</param>
    ''' <param name="nome">Nome que identificará o campo</param>
    ''' <param name="campo">Componente</param>
    ''' <param name="erro">Descrição do campo</param>
    ''' <returns>Campo obrigatório</returns>
    Public Function criaCampoObrigatorio(ByVal id As Integer, ByVal nome As String, ByVal campo As Object, ByVal erro As String) As CamposObrigatorios
        Try
            Dim c As New CamposObrigatorios With {.ID = id, .Nome = nome, .Campo = campo, .Erro = erro}
            Return c
        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with this method's name added, and Nothing is
            ' returned. Callers must check for Nothing.
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
            Return Nothing
        End Try

    End Function
End Class
''' <summary>
''' One required field for a form: the ID, a display name, the control itself and its message. ID
''' starts at 0 and the strings start empty; Campo starts as Nothing.
''' </summary>
Public Class CamposObrigatorios
    Protected Provider As ErrorProvider

    Public Property ID As Integer = 0
    Public Property Nome As String = ""
    Public Property Campo As Object
    Public Property Erro As String = ""

    Public Sub ada()

    End Sub
    ''' <summary>
    ''' Overwrites all four values on this existing instance instead of creating a new one.
    ''' </summary>
    Public Sub ada(ByVal id As Integer, ByVal nome As String, ByVal campo As Object, ByVal erro As String)
        Me.ID = id
        Me.Nome = nome
        Me.Campo = campo
        Me.Erro = erro
    End Sub
    ''' <summary>
    ''' CRIAR TABELA CAMPOS OBRIGATÓRIOS
    ''' </summary>
    ''' <param name="id">Codigo do MenuItem relacionado com o codigo do campo</param>
    ''' <param name="nome">Nome que identificará o campo</param>
    ''' <param name="campo">Componente</param>
    ''' <param name="erro">Descrição do campo</param>
    ''' <returns>Campo obrigatório</returns>
    Public Function criaCampoObrigatorio(ByVal id As Integer, ByVal nome As String, ByVal campo As Object, ByVal erro As String) As CamposObrigatorios
        ' Returns a new instance and leaves this one unchanged. Failures behave the same as in the
        ' factory.
        Try
            Dim c As New CamposObrigatorios With {.ID = id, .Nome = nome, .Campo = campo, .Erro = erro}
            Return c
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
            Return Nothing
        End Try

    End Function
End Class
