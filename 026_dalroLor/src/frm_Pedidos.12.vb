' Records the added costs of a product for a production order. GravarCustosAgregadosAutomatico
' loads the product's added-cost materials and saves them with the total cost booked against the
' order, which BuscarValorCustoTotalApontado sums from the order's consumption rows.
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.Dominio

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub GravarCustosAgregadosAutomatico(codigoOrdemProducao As Int32, codigoProduto As Int32)
        Try
            Dim _materiais As List(Of DadosMaterialCustoAgregado) = New IndustriaCustosAgregados(Procedures.GetConnectionString).BuscarCustosAgregadosProduto(codigoProduto)
            ' With no materials nothing is saved, and the cost total is never queried.
            If _materiais.Count > 0 Then
                Call New IndustriaCustosAgregados(Procedures.GetConnectionString).SalvarCustosAgregadosProdutoProduzido(_materiais, codigoProduto, codigoOrdemProducao, Me.BuscarValorCustoTotalApontado(codigoOrdemProducao))
            End If
        Catch ex As Exception
            ' Errors are reported through Trata_Erros and not rethrown, so the caller cannot tell
            ' that the save failed.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function BuscarValorCustoTotalApontado(codigoOrdemProducao As Int32) As Decimal
        Dim _valorCustoTotalApontado As Decimal
        ' Zero is what is returned when no rows match, the sum is NULL, or the query fails before
        ' the value is read.
        _valorCustoTotalApontado = 0
        Try
            Dim RsBusca As ADODB.Recordset = New ADODB.RecordsetClass
            With RsBusca
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                Dim sSQL As String
                sSQL = String.Format("SELECT SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) AS VL_CUSTO " +
                                         "FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO " +
                                         "WHERE (CD_ENTRADA = {0}) ", codigoOrdemProducao)

                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, RsBusca, sSQL)

                sSQL = ""
                If .RecordCount > 0 Then
                    ' SUM over no matching rows gives one row holding NULL; IsNumeric rejects
                    ' DBNull, so the total stays 0.
                    If IsNumeric(.Fields("VL_CUSTO").Value) Then : _valorCustoTotalApontado = CDec(.Fields("VL_CUSTO").Value) : End If
                End If
                .Close()
            End With
            RsBusca = Nothing
        Catch ex As Exception
            ' The error is reported and swallowed, so the function still returns its current
            ' total.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return _valorCustoTotalApontado
    End Function
End Class
