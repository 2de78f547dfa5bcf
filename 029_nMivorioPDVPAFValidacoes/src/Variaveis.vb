''' <summary>
''' Holds the shared ADO connection used by the lookups, plus its settings and company codes.
''' </summary>
Module Variaveis
    Public CnBanco As New ADODB.Connection
    Public Property Database_DB As String
    Public Property Servidor_BD As String
    Public Property User_DB As String
    Public Property Senha_DB As String
    '------Empresarial------------
    Public CodEmpresa As Integer
    Public CodFilial As Integer
End Module
