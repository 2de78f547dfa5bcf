''' <summary>
''' An unset field of this type defaults to Solicitar, value zero.
''' </summary>
Public Enum MetodoGerarTransferenciaBaixaCheque
    Solicitar = 0
    Nunca = 1
    Sempre = 2
End Enum

Public Interface IBaixarFinanceiro
    Function BaixarFinanceiro(LancamentoDeBaixa As IBaixa) As Boolean
End Interface
