''' <summary>
''' The origin a sales note (TBL_NOTAS_FATURAMENTO) records in CD_ORIGEM_DADOS when another screen
''' generates it. OR is a note generated from a quotation: 18, the code the quotation screens write
''' on the notes they generate (orders write 19).
''' </summary>
Public Enum OrigemDadosNotaFaturamento
    [OR] = 18
End Enum
