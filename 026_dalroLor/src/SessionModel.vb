''' <summary>
''' Carries session, user and connection data as public fields. Selecao has no declared type, so it
''' is Object.
''' </summary>
Public Class SessionModel
    Public id as Integer
    Public Modulo as Integer
    Public CodigoUsuario As integer
    Public Service as Integer
    Public Conexao As String
    Public ConexaoText As String
    Public Usuario As String
    Public Senha As String
    Public SelecaoTextoExibir as String
    Public Selecao

End Class
