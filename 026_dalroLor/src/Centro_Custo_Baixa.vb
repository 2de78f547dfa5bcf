''' <summary>
''' Dados da baixa de um título que Desdobra_Centro_Custo_Baixa e
''' Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa repartem pelos centros de custo: título e
''' parcela, origem (COD_ORIGEM), datas e valores como as telas de baixa os têm.
''' </summary>
Public Class Centro_Custo_Baixa
    Public Property COD_ORIGEM As Integer
    Public Property COD_LANCAMENTO As String
    Public Property CD_ITEM_PARCELA As String
    Public Property NR_PARCELA As String
    Public Property NR_PARCELAS As String
    Public Property CD_FILIAL As Long
    Public Property CD_CONTA_CORRENTE As String
    Public Property COD_CONTA_GERENCIAL As String
    Public Property COD_CENTRO_CUSTO As String
    Public Property DT_LANCAMENTO As String
    Public Property DT_EMISSAO As String
    Public Property DT_VENCIMENTO As String
    Public Property VL_PARCELA As String
    Public Property VL_BAIXA As String
    Public Property VL_JUROS As String
    Public Property VL_DESCONTO As String
    Public Property VL_MULTA As String
    Public Property X_RETORNO_BOLETO As Boolean
End Class
