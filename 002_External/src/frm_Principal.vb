''' <summary>
''' Holds public shared fields, six strings and one Int64, that any code can read or write; each
''' holds one value shared by every instance.
''' </summary>
Public Class frm_Principal
    Public Shared Dt_Final_Relatorios As String
    Public Shared Dt_Inicial_Relatorios As String
    Public Shared X_Sintetico_Relatorios As Int64
    Public Shared Nr_Pagina_Relatorios As String
    Public Shared Pr_Juros_Relatorios As String
    Public Shared Ds_Valor_Filtro_Inventario As String
    Public Shared Nr_Livro_Inventario As String

End Class
