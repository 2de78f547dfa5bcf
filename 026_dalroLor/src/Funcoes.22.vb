' Writes tax values produced by per-nature calculation rules onto one document item row at a time.
' Each rule arrives as SQL expression text that is lightly rewritten and then concatenated into
' the SET clause of an UPDATE, so the database evaluates it against the target row's own columns.
' The rewriting inlines the pauta value and turns decimal commas into dots. The numeric origin
' picks the table and key column: 0 entry invoice, 1 billing, 2 issued note, 3 order, 5 budget, 6
' purchase order. Billing and issued-note updates are followed by Procedures.GravarMD5 with the
' same row filter, budget updates by Procedures.Atualiza_Registro_D4, and an empty or whitespace
' rule makes each rule routine return without touching the database.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Threading.Thread
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook
Imports System.IO.Path
Imports System.Runtime.Remoting.Messaging
Imports MRG.Controls.UI
Imports System.Security.Permissions
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.BD.BD
Imports System.Resources
Imports Mivorio.Empresarial.Entities.Modelos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorios
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Xml.Serialization
Imports System.Globalization.CultureInfo
Imports Mivorio.Empresarial.Negocios.Helpers
Imports System.Data.Common
Imports System.Linq
Imports System.Reflection
Imports jalneMex
Imports Mivorio.Empresarial.Bibliotecas.Utilitarios

Partial Public Module Funcoes

    ''' <summary>
    ''' Overload that forwards the message to the one-argument Atualizar_Menu_Status only when the
    ''' caller has not asked to skip those actions.
    ''' </summary>
    Private Sub Atualizar_Menu_Status(ByVal mensagem As String,
                                      ByVal isIgnorarAcoesEmpresarial As Boolean)
        ' With isIgnorarAcoesEmpresarial set to True the call does nothing at all, so batch
        ' callers can suppress menu status updates with a single flag.
        If Not isIgnorarAcoesEmpresarial Then
            Atualizar_Menu_Status(mensagem)
        End If
    End Sub

    ''' <summary>
    ''' Stores the PIS/COFINS revenue rule expression in VL_RECEITA_PIS_COFINS of one item. Unlike
    ''' the IPI and ICMS routines it does no pauta substitution and covers only origins 0 to 3, so
    ''' budgets and purchase orders are left unchanged.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorReceitaPisCofinsRegraNatureza(ByVal codigoLancamento As String,
                                                                                ByVal codigoItem As String,
                                                                                ByVal numeroOrigem As Long,
                                                                                ByVal valorRegraReceitaPisCofins As String)

        ' A missing rule means there is nothing to compute; returning here also avoids issuing an
        ' UPDATE with an empty SET value.
        If String.IsNullOrWhiteSpace(valorRegraReceitaPisCofins) Then
            Exit Sub
        End If

        ' The status text is shown only after the guard, so empty rules produce no message.
        AtualizarStatusProcessamento("Aguarde... Atualizando Receita Pis/Cofins - Regra.")

        ' numeroOrigem chooses both the table and the name of the document key column; codigoItem
        ' always filters CD_ITEM.
        Select Case numeroOrigem
            Case 0 'Entrada
                ' The rule text is not quoted, so it runs as an expression. Every comma becomes a
                ' dot, so a rule written as VL_TOTAL * 1,65 / 100 reaches the database as VL_TOTAL
                ' * 1.65 / 100.
                CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS Set VL_RECEITA_PIS_COFINS = " & Replace(valorRegraReceitaPisCofins, ",", ".") & " WHERE CD_ENTRADA    = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
            Case 1 'Fatura                                                                                                                                                  
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          Set VL_RECEITA_PIS_COFINS = " & Replace(valorRegraReceitaPisCofins, ",", ".") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                ' The filter string mirrors the UPDATE's WHERE clause, and the table name matches
                ' the one just updated, so GravarMD5 is pointed at the same row that changed.
                Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS", "")
            Case 2 'Nota Fiscal                                                                                                                                             
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             Set VL_RECEITA_PIS_COFINS = " & Replace(valorRegraReceitaPisCofins, ",", ".") & " WHERE CD_NOTA       = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS", "")
            Case 3 'Pedido
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    Set VL_RECEITA_PIS_COFINS = " & Replace(valorRegraReceitaPisCofins, ",", ".") & " WHERE CD_PEDIDO     = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Exit Sub
            ' Any other origin, including 5 and 6, falls through without writing.
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Stores the IPI rule expression in VL_IPI of one item. Before any origin-specific step it
    ''' replaces the VL_VALOR_PAUTA token with the numeric pauta value when one is supplied.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorIpiRegraNatureza(ByVal codigoLancamento As String,
                                                                   ByVal codigoItem As String,
                                                                   ByVal numeroOrigem As Long,
                                                                   ByVal valorRegraIpi As String,
                                                                    ByVal valorPauta As Object)


        If Not String.IsNullOrWhiteSpace(valorRegraIpi) Then
            AtualizarStatusProcessamento("Aguarde... Atualizando Valor IPI - Regra.")
            ' A DBNull pauta leaves the token in the expression untouched, so the text reaches the
            ' database with VL_VALOR_PAUTA still in it.
            If Not IsDBNull(valorPauta) Then
                ' CDbl followed by Replace makes the pauta a dot-decimal literal regardless of
                ' culture: a pauta of 12.5 formatted under a comma culture becomes 12,5 and then
                ' 12.5. The later comma replacement would turn it into a dot anyway.
                valorRegraIpi = Replace(valorRegraIpi, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))
            End If
            Select Case numeroOrigem
                Case 0 'Entrada
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & " WHERE CD_ENTRADA    = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 1 'Fatura                                                                                                                     
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                Case 2 'Nota Fiscal                                                                                                                 
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & " WHERE CD_NOTA       = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS", "")
                Case 3 'Pedido                                                                                                                      
                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & " WHERE CD_PEDIDO     = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                ' Budget items are handled separately because the rule's VL_DESCONTO_ITEM
                ' reference is renamed before the update runs.
                Case 5 'Orcamento
                    ' After the rename the expression reads the budget item's VL_DESCONTO column,
                    ' for example VL_TOTAL - VL_DESCONTO_ITEM becomes VL_TOTAL - VL_DESCONTO. A
                    ' plain string Replace would also rewrite a longer name that merely starts
                    ' with VL_DESCONTO_ITEM.
                    valorRegraIpi = valorRegraIpi.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & "  WHERE CD_ORCAMENTO  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    ' Budget items are the only origin followed by Atualiza_Registro_D4. It
                    ' receives the budget and item codes with the ORCAMENTO_ITEM tag, True and 1,
                    ' the same arguments the other budget branches in this module pass.
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True, 1)
                Case 6 'Compra
                    ' Purchase orders get the expression with the pauta already substituted and no
                    ' MD5 or D4 follow-up call.
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       Set VL_IPI = " & Replace(valorRegraIpi, ",", ".") & " WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Stores the ICMS rule expression in VL_ICMS of one item. For billing and issued notes it can
    ''' also copy the same expression into VL_ICMS_TOTAL_NF, depending on isIcmsTotalNf.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorIcmsRegraNatureza(ByVal codigoLancamento As String,
                                                                    ByVal codigoItem As String,
                                                                    ByVal numeroOrigem As Long,
                                                                    ByVal valorRegraIcms As String,
                                                                    ByVal valorPauta As Object,
                                                                     ByVal isIcmsTotalNf As Object)


        If Not String.IsNullOrWhiteSpace(valorRegraIcms) Then
            AtualizarStatusProcessamento("Aguarde... Atualizando Valor ICMS - Regra.")
            ' Pauta substitution is limited to origins 0, 1, 2, 3 and 5. A purchase order (origin
            ' 6) therefore receives the rule text with any VL_VALOR_PAUTA token still in place.
            If {0, 1, 2, 3, 5}.Contains(numeroOrigem) Then
                If Not IsDBNull(valorPauta) Then
                    valorRegraIcms = Replace(valorRegraIcms, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))
                End If
            End If
            Select Case numeroOrigem
                Case 0 'Entrada
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_ENTRADA = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 1 'Fatura                                                                                                          
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)

                    ' isIcmsTotalNf is an Object, so the comparison with True is late-bound. When
                    ' it holds, the second UPDATE evaluates the same expression independently
                    ' against the same row and stores the result as the ICMS total for the
                    ' invoice.
                    If isIcmsTotalNf = True Then
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS Set VL_ICMS_TOTAL_NF = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    End If


                    ' GravarMD5 runs after both possible UPDATEs, so it is pointed at the row in
                    ' its final state, including the optional total column.
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                Case 2 'Nota Fiscal                                                                                                     
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_NOTA = " & codigoLancamento & " And CD_ITEM = " & codigoItem)

                    ' Same optional total-column write as the billing branch, keyed by CD_NOTA on
                    ' the issued-note items table.
                    If isIcmsTotalNf = True Then
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS Set VL_ICMS_TOTAL_NF = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_NOTA = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    End If

                    ' As with billing, the MD5 call follows every write to this row.
                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS", "")
                Case 3 'Pedido                                                                                                                 
                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_PEDIDO     = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 5 'Orcamento
                    ' The budget rename is applied after the pauta step, and neither affects the
                    ' other, since they replace different tokens.
                    valorRegraIcms = valorRegraIcms.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & "  WHERE CD_ORCAMENTO  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True, 1)
                Case 6 'Compra
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       Set VL_ICMS = " & Replace(valorRegraIcms, ",", ".") & " WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)


            End Select
        End If

    End Sub

    ''' <summary>
    ''' Stores the ICMS substitution (ST) rule expression in VL_ICMS_SUBST. It differs from the
    ''' other routines in a second rewriting pass that lets the rule text carry real commas.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorIcmsSubstituicaoTributariaRegraNatureza(ByVal codigoLancamento As String,
                                                                                          ByVal codigoItem As String,
                                                                                          ByVal numeroOrigem As Long,
                                                                                          ByVal valorRegraIcmsST As String,
                                                                                          ByVal valorPauta As Object)


        If Not String.IsNullOrWhiteSpace(valorRegraIcmsST) Then
            AtualizarStatusProcessamento("Aguarde... Atualizando Valor ICMS ST - Regra.")
            ' Same origin filter as the ICMS routine; purchase orders get no pauta substitution.
            If {0, 1, 2, 3, 5}.Contains(numeroOrigem) Then
                If Not IsDBNull(valorPauta) Then
                    valorRegraIcmsST = Replace(valorRegraIcmsST, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))
                End If
            End If
            Select Case numeroOrigem
                Case 0 'Entrada
                    ' Commas are turned into dots first, then semicolons into commas, so rule
                    ' authors write semicolons as argument separators. For example,
                    ' ROUND(VL_BASE_ICMS_SUBST * 0,18; 2) becomes ROUND(VL_BASE_ICMS_SUBST * 0.18,
                    ' 2). Reversing the two Replace calls would turn the separators into dots as
                    ' well.
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & " WHERE CD_ENTRADA    = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 1 'Fatura                                                                                                    
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    ' The MD5 call uses the same filter and table as the update, as in the other
                    ' billing branches.
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                Case 2 'Nota Fiscal                                                                                                
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & " WHERE CD_NOTA       = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS", "")
                Case 3 'Pedido                                                                                                    
                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & " WHERE CD_PEDIDO     = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 5 'Orcamento
                    ' The rename runs before the two-pass replacement; since VL_DESCONTO_ITEM
                    ' contains neither a comma nor a semicolon, the order has no effect on the
                    ' result.
                    valorRegraIcmsST = valorRegraIcmsST.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & "  WHERE CD_ORCAMENTO  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    ' Same D4 follow-up as the other budget branches, run once this column has
                    ' been written.
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True, 1)
                Case 6 'Compra
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       Set VL_ICMS_SUBST = " & Replace(Replace(valorRegraIcmsST, ",", "."), ";", ",") & " WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Stores the IPI base rule expression in VL_BASE_IPI. It mirrors the IPI routine: pauta
    ''' substitution for every origin, a single comma-to-dot pass, the budget discount rename and
    ''' the same follow-up calls per origin.
    ''' </summary>
    Private Sub RegraCalculoImpostosAtualizarValorBaseIpiRegraNatureza(ByVal codigoLancamento As String,
                                                                      ByVal codigoItem As String,
                                                                      ByVal numeroOrigem As Long,
                                                                      ByVal valorRegraBaseIpi As String,
                                                                      ByVal valorPauta As Object)


        If Not String.IsNullOrWhiteSpace(valorRegraBaseIpi) Then
            AtualizarStatusProcessamento("Aguarde... Atualizando Base IPI - Regra.")
            ' As in the IPI routine, the pauta is inlined for all origins, including purchase
            ' orders, provided it is not DBNull.
            If Not IsDBNull(valorPauta) Then
                valorRegraBaseIpi = Replace(valorRegraBaseIpi, "VL_VALOR_PAUTA", Replace(CDbl(valorPauta), ",", "."))
            End If
            Select Case numeroOrigem
                Case 0 'Entrada
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & " WHERE CD_ENTRADA    = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 1 'Fatura                                                                                                              
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS          Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & " WHERE CD_LANCAMENTO = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_FATURAMENTO_ITENS", "")
                Case 2 'Nota Fiscal                                                                                                 
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS             Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & " WHERE CD_NOTA       = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", codigoLancamento, codigoItem), "TBL_NOTAS_EMITIDAS_ITENS", "")
                Case 3 'Pedido                                                                                              
                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS                    Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & " WHERE CD_PEDIDO     = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                Case 5 'Orcamento
                    ' The budget rename makes a base built from VL_DESCONTO_ITEM read VL_DESCONTO
                    ' on the budget items table.
                    valorRegraBaseIpi = valorRegraBaseIpi.Replace("VL_DESCONTO_ITEM", "VL_DESCONTO")
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS                 Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & "  WHERE CD_ORCAMENTO  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)
                    Procedures.Atualiza_Registro_D4(codigoLancamento, codigoItem, "ORCAMENTO_ITEM", True, 1)
                Case 6 'Compra
                    ' Purchase orders end the chain with only the UPDATE; origin 4 and any
                    ' unlisted value write nothing.
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS       Set VL_BASE_IPI = " & Replace(valorRegraBaseIpi, ",", ".") & " WHERE CD_ORDEM_COMPRA  = " & codigoLancamento & " And CD_ITEM = " & codigoItem)

            End Select
        End If

    End Sub

End Module
