''' <summary>
''' Read-only settlement kind: a label plus its table and view names.
''' </summary>
Public Interface ITipoBaixa

    ReadOnly Property Tipo As String

    ReadOnly Property TabelaLancamento As String
    ReadOnly Property TabelaBaixa As String

    ReadOnly Property ViewBaixa As String
    ReadOnly Property ViewImportacao As String

End Interface
