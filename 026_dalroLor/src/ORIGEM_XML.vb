''' <summary>
''' Origin of the document whose XML Armazena_XML_WCF stores (in the order of its cases): sales
''' notes, other notes, fiscal coupon, billing, return, and entry documents kept in the document
''' library (CTE).
''' </summary>
Public Enum ORIGEM_XML As Long
    NOTAS_FATURAMENTO_LANCAMENTO = 0
    OUTRAS_LANCAMENTO = 1
    CUPOM_FISCAL = 2
    FATURAMENTO = 3
    DEVOLUCAO = 4
    CTE = 5
End Enum
