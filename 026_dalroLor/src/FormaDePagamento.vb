Imports ADODB

''' <summary>
''' The sale index and discount limits of a payment method (TBL_FINANCEIRO_FORMAS_PAGAMENTO).
''' A limit of 0 means no limit.
''' </summary>
Public Class FormaDePagamento
    Public Property Pr_Indice_Venda As Decimal
    Public Property Pr_Maximo_Desconto As Decimal
    Public Property Vl_Maximo_Desconto As Decimal

    Public Sub New()
    End Sub

    ''' <summary>Reads the method's limits; an unknown code leaves them all 0.</summary>
    Public Sub New(ByVal CodigoFormaPagamento As Integer)
        Try
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT PR_INDICE_VENDA, PR_MAXIMO_DESCONTO, VL_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CodigoFormaPagamento)
            With Rst
                If Not .EOF Then
                    Pr_Indice_Venda = If(IsDBNull(.Fields("PR_INDICE_VENDA").Value), 0D, CDec(.Fields("PR_INDICE_VENDA").Value))
                    Pr_Maximo_Desconto = If(IsDBNull(.Fields("PR_MAXIMO_DESCONTO").Value), 0D, CDec(.Fields("PR_MAXIMO_DESCONTO").Value))
                    Vl_Maximo_Desconto = If(IsDBNull(.Fields("VL_MAXIMO_DESCONTO").Value), 0D, CDec(.Fields("VL_MAXIMO_DESCONTO").Value))
                End If
                .Close()
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, GetType(FormaDePagamento).Name, Nothing)
        End Try
    End Sub

    ''' <summary>The largest discount the percentage limit allows on ValorBase, to 2 places.</summary>
    Public Function ValorMaximoDescontoPeloPercentual(ByVal ValorBase As Decimal) As Decimal
        Return Math.Round(ValorBase * Pr_Maximo_Desconto / 100D, 2)
    End Function

    ''' <summary>False when going from ValorBase to ValorComDesconto passes the percentage or the value limit.</summary>
    Public Function ValidarDesconto(ByVal ValorBase As Decimal, ByVal ValorComDesconto As Decimal) As Boolean
        Dim Desconto As Decimal = Math.Round(ValorBase - ValorComDesconto, 2)
        If Pr_Maximo_Desconto > 0 AndAlso Desconto > ValorMaximoDescontoPeloPercentual(ValorBase) Then Return False
        If Vl_Maximo_Desconto > 0 AndAlso Desconto > Vl_Maximo_Desconto Then Return False
        Return True
    End Function
End Class
