''' <summary>
''' Data-only row holding a mobile ID, user code and name, FILIAL, and DATA_VINCULO kept as text.
''' </summary>
Public Class VinculoMobileLinha
    Public Property ID_MOBILE As Long
    Public Property CODIGO_USUARIO As Integer
    Public Property NOME_USUARIO As String
    Public Property FILIAL As String
    Public Property DATA_VINCULO As String
End Class
