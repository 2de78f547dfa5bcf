' Three private routines each take a tax-base rule held as SQL expression text, swap named tokens
' in it for numbers, and write the result into one item row with an UPDATE. The expression is
' placed unevaluated after "Set column =", so the database computes it, and any token left
' unreplaced goes into the statement exactly as written. numeroOrigem picks the item table and its
' key column, codigoLancamento and codigoItem pick the row, and a blank rule writes nothing. After
' writing, origins 1 and 2 call Procedures.GravarMD5 with the same key and table, and origin 5
' calls Procedures.Atualiza_Registro_D4.
Imports ADODB
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports MRG.Controls.UI
Imports System.Windows.Forms.DataVisualization
Imports System.Data.OleDb
Imports Mivorio.Empresaria.DBO
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports System.Management
Imports Newtonsoft.Json
Imports nMivorio.Feed
Imports nMivorio.ServicosBancarios
Imports System.Data.Linq.SqlClient
Imports System.Net.Http
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios

Partial Public Module Funcoes

#Region "CALCULOS IMPOSTOS"

    ''' <summary>
    ''' Writes VL_BASE_ICMS from the rule text. Origin 0 targets the entrada items, 1 faturamento, 2
    ''' notas emitidas, 3 pedidos, 5 orcamentos and 6 ordem de compra; origin 4 and any value
    ''' outside 0–6 match no writing branch.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorBaseIcmsRegraNatureza(codigoLancamento As String, codigoItem As String, numeroOrigem As Long, valorRegraBaseIcms As String, valorPauta As Object)

        If Not String.IsNullOrWhiteSpace(valorRegraBaseIcms) Then
            ' The status message is shown before the origin is checked, so it appears even when no
            ' row is written.
            AtualizarStatusProcessamento("Aguarde... Atualizando Base ICMS - Regra.")

            ' The pauta value is converted with the current culture and its comma turned into a
            ' dot. For example, 12,5 becomes "12.5", and "VL_VALOR_PAUTA * 2" becomes "12.5 * 2".
            ' Origin 6 is left out, and so is a null pauta, so for them the token stays in the SQL
            ' text.
            If {0, 1, 2, 3, 5}.Contains(numeroOrigem) AndAlso Not IsDBNull(valorPauta) Then _
                valorRegraBaseIcms = Replace(valorRegraBaseIcms, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))

            Select Case numeroOrigem
                ' Empty branch: origin 4 writes nothing here.
                Case 4

                Case 0
                    ' Every comma in the rule becomes a dot, so decimal commas such as "1,5" reach
                    ' SQL as 1.5. Unlike the ST routine, there is no step here that turns ";" back
                    ' into ",".
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & " " &
                                              "WHERE CD_ENTRADA    = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                Case 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & " " &
                                              "WHERE CD_LANCAMENTO = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Runs only after the faturamento update and uses the same
                    ' CD_LANCAMENTO/CD_ITEM filter that the UPDATE used.
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS")
                Case 2
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & " " &
                                              "WHERE CD_NOTA       = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Same follow-up for notas emitidas, keyed by CD_NOTA; origins 0, 3, 5 and 6
                    ' get no GravarMD5 call.
                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS")
                Case 3
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & " " &
                                              "WHERE CD_PEDIDO     = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                Case 5
                    ' For orcamentos, the VL_DESCONTO_ITEM token becomes VL_DESCONTO before the
                    ' update. The ST routine maps the same token to VL_DESCONTO_RATEADO instead.
                    valorRegraBaseIcms = valorRegraBaseIcms.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & "  " &
                                              "WHERE CD_ORCAMENTO  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Origin 5 is followed by this call instead of GravarMD5, passing the
                    ' orcamento key and item.
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True)
                Case 6
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       " &
                                              "Set VL_BASE_ICMS = " & Replace(valorRegraBaseIcms, ",", ".") & " " &
                                              "WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Has the same flow and origin mapping as the VL_BASE_ICMS routine but writes
    ''' VL_BASE_ICMS_SUBST, with one extra text step before the SQL is built.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorBaseIcmsSubstituicaoTributariaRegraNatureza(codigoLancamento As String, codigoItem As String, numeroOrigem As Long, valorRegraBaseIcmsST As String, valorPauta As Object)

        If Not String.IsNullOrWhiteSpace(valorRegraBaseIcmsST) Then
            AtualizarStatusProcessamento("Aguarde... Atualizando Base ICMS ST - Regra.")

            ' Pauta substitution has the same conditions as the ICMS routine: origins 0, 1, 2, 3
            ' and 5 only, and only when the value is not null.
            If {0, 1, 2, 3, 5}.Contains(numeroOrigem) AndAlso Not IsDBNull(valorPauta) Then _
                valorRegraBaseIcmsST = Replace(valorRegraBaseIcmsST, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))

            Select Case numeroOrigem
                Case 4

                Case 0
                    ' Commas first become dots, then semicolons become commas, so rules write
                    ' argument separators as ";". For example, "ROUND(X;2)*1,5" becomes
                    ' "ROUND(X,2)*1.5". The order matters: swapping the two steps would turn every
                    ' separator into a dot.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_ENTRADA    = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                Case 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_LANCAMENTO = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Keeps the faturamento row follow-up that the ICMS routine also makes for
                    ' origin 1.
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS")
                Case 2
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_NOTA       = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS")
                Case 3
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_PEDIDO     = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                Case 5
                    ' Here the orcamento discount token maps to VL_DESCONTO_RATEADO, not
                    ' VL_DESCONTO as in the ICMS and PIS routines.
                    valorRegraBaseIcmsST = valorRegraBaseIcmsST.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO_RATEADO")
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_ORCAMENTO  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Same follow-up as the ICMS routine for origin 5.
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True)
                Case 6
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       " &
                                              "Set VL_BASE_ICMS_SUBST = " & Replace(Replace(valorRegraBaseIcmsST, ",", "."), ";", ",") & " " &
                                              "WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Writes VL_BASE_PIS. Token values come from the current row of itemTabela, not from a
    ''' parameter, so that recordset must be positioned on the item and expose all five fields read
    ''' below. Unlike the ICMS routines, the pauta token is replaced for every origin, including 6.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorBasePisRegraNatureza(codigoLancamento As String, codigoItem As String, numeroOrigem As Long, valorRegraBasePis As String, itemTabela As Recordset)

        ' Stops both for a blank rule and for a rule that is exactly the text
        ' SP_REGRA_PIS_NOTAS_FATURAMENTO, so that value is never written as an expression.
        If String.IsNullOrWhiteSpace(valorRegraBasePis) Or valorRegraBasePis = "SP_REGRA_PIS_NOTAS_FATURAMENTO" Then Exit Sub

        With itemTabela
            AtualizarStatusProcessamento("Aguarde... Atualizando Valor Base Pis - Regra.")

            ' Each token is replaced only when its field is not null. A null field leaves its
            ' token name in the SQL text unchanged.
            If Not IsDBNull(.Fields("VL_VALOR_PAUTA").Value) Then
                valorRegraBasePis = Replace(valorRegraBasePis, "VL_VALOR_PAUTA", Replace(CDbl(.Fields("VL_VALOR_PAUTA").Value), ",", "."))
            End If

            ' The PIS and COFINS rates, both saida and entrada, are substituted the same way, as
            ' culture-converted numbers with a dot as the decimal separator.
            If Not IsDBNull(.Fields("AL_PIS_DACON_SAIDA").Value) Then
                valorRegraBasePis = Replace(valorRegraBasePis, "AL_PIS_DACON_SAIDA", Replace(CDbl(.Fields("AL_PIS_DACON_SAIDA").Value), ",", "."))
            End If

            If Not IsDBNull(.Fields("AL_COFINS_DACON_SAIDA").Value) Then
                valorRegraBasePis = Replace(valorRegraBasePis, "AL_COFINS_DACON_SAIDA", Replace(CDbl(.Fields("AL_COFINS_DACON_SAIDA").Value), ",", "."))
            End If

            If Not IsDBNull(.Fields("AL_PIS_DACON_ENTRADA").Value) Then
                valorRegraBasePis = Replace(valorRegraBasePis, "AL_PIS_DACON_ENTRADA", Replace(CDbl(.Fields("AL_PIS_DACON_ENTRADA").Value), ",", "."))
            End If

            If Not IsDBNull(.Fields("AL_COFINS_DACON_ENTRADA").Value) Then
                valorRegraBasePis = Replace(valorRegraBasePis, "AL_COFINS_DACON_ENTRADA", Replace(CDbl(.Fields("AL_COFINS_DACON_ENTRADA").Value), ",", "."))
            End If

            ' This routine has no Case 4, but origin 4 and values outside 0–6 still match no
            ' branch, so nothing is written for them.
            Select Case numeroOrigem
                Case 0
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_ENTRADA    = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                ' GravarMD5 follows the update only for origins 1 and 2, as in the ICMS routines.
                Case 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_LANCAMENTO = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS")
                Case 2
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_NOTA       = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS")
                Case 3
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_PEDIDO     = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
                ' As in the ICMS routine, VL_DESCONTO_ITEM maps to VL_DESCONTO for orcamentos; the
                ' substitution happens after the dacon rates are filled in.
                Case 5
                    valorRegraBasePis = valorRegraBasePis.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_ORCAMENTO  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)

                    ' Orcamento items get the Atualiza_Registro_D4 follow-up here too.
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True)
                ' Ordem de compra rows are updated with no follow-up call, the same as origins 0
                ' and 3.
                Case 6
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       " &
                                              "Set VL_BASE_PIS = " & Replace(valorRegraBasePis, ",", ".") & " " &
                                              "WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " " &
                                              "And CD_ITEM = " & codigoItem)
            End Select

        End With

    End Sub

#End Region

End Module
