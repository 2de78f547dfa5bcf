''' <summary>
''' Plain field holders for service credentials and for a coded entity record.
''' </summary>
Public Class Credencial
    Public Email As String
    Public Senha As String

End Class

Public Class Entidade
    Public Codigo As Integer
    Public CPFCNPJ As String
    Public Descricao As String
    Public DescricaoFilial As String

End Class
