''' <summary>
''' Plain public-field records: integer codes for an entry and company, and table/column names.
''' </summary>
Public Class NaturezasEstoque
    Public Cd_Cme As Integer
    Public Ds_Cme As Integer
    Public Cd_Empresa As Integer

End Class

Public Class NaturezasEstoque_TabelasVinculadas
    Public Ds_Tabela As String
    Public Ds_Campo As String
End Class
