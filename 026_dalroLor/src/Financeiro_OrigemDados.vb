''' <summary>
''' The origin of a record, as the finance screens write it in CD_ORIGEM_DADOS.
''' Lançado_Manualmente: 0, the code the title screens write on a title typed in by the user.
''' Boleto_Agrupado: 42, a receivable that groups several invoices into one bank slip (the grouping
''' screen treats a title with 42 as already grouped).
''' </summary>
Public Enum EnumOrigemDados
    Lançado_Manualmente = 0
    Boleto_Agrupado = 42
End Enum
