' Fills the temporary table dbo.TMP_PEDIDOS with service-order rows for the carteira report, each
' row tagged with the current user's code. InserirDadosTmpRelatorioCarteiraServico rewrites the
' caller's filter so its bare column names point at the joined tables. It then runs an INSERT over
' the open ADODB connection, whose SELECT is built by ObeterSqlRelatorioCarteiraServico. That
' SELECT joins each order item to its payment forms and their parcels and spreads the item total
' across them, so one item can produce several rows, one per carteira and payment form.
Imports ADODB
Imports System.Text
Partial Public Class frm_Rel_Faturamento
    Inherits Form
#Region "Serviços"
    ''' <summary>
    ''' Expects a filter written with unqualified column names; it must be a non-empty SQL
    ''' condition, since it ends up verbatim inside WHERE ( ).
    ''' </summary>
    Private Sub InserirDadosTmpRelatorioCarteiraServico(filtro As String)
        Dim where As String = filtro
        ' CD_PEDIDO is replaced first, so the text inserted by the later replacements is not
        ' rewritten by it; a name in the filter that is already qualified would be prefixed a
        ' second time.
        where = where.Replace("CD_PEDIDO", "PEDIDOS.CD_PEDIDO")
        ' The filter's carteira is the order's own carteira when the payment type is 0 or below;
        ' otherwise it is the parcel's carteira, falling back to the order's. A NULL
        ' NR_TIPO_PAGAMENTO makes the comparison unknown and so takes the ELSE branch; this test
        ' differs from the plain ISNULL used for the selected CD_CARTEIRA.
        where = where.Replace("CD_CARTEIRA", "CASE WHEN FORMAS_PAGAMENTO.NR_TIPO_PAGAMENTO <= 0 THEN PEDIDOS.CD_CARTEIRA ELSE ISNULL(PARCELAS.CD_CARTEIRA, PEDIDOS.CD_CARTEIRA) END")
        where = where.Replace("CD_FORMA_PAGAMENTO", "FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO")

        ' The INSERT maps by position, so this column list must stay in the same order and count
        ' as the SELECT list (for example, CD_MATERIAL receives PEDIDOS.CD_SERVICO).
        ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_PEDIDOS(CD_USUARIO," &
            "      CD_PEDIDO," &
            "         CD_ORCAMENTO," &
            "         CD_STATUS," &
            "         CD_ITEM," &
            "         CD_EMPRESA," &
            "         CD_FILIAL," &
            "         CD_MATERIAL," &
            "        CD_CLIENTE," &
            "         CD_GRUPO_ENTIDADE," &
            "         CD_GRUPO," &
            "         CD_VENDEDOR," &
            "         CD_CARTEIRA," &
            "                                                     " &
            " CD_FORMA_PAGAMENTO," &
            "                  DS_MATERIAL," &
            "        DS_UNIDADE," &
            "         DT_EMISSAO," &
            "         DT_ENTREGA," &
            "         NR_QUANTIDADE," &
            "         VL_UNITARIO," &
            "         VL_TOTAL_ITEM," &
            "                                                                                                              " &
            " VL_FRETE," &
            "         VL_TOTAL," &
            "         NR_PESO_BRUTO," &
            "         PR_COMISSAO," &
            "         AL_ICMS," &
            "         PR_REDUCAO," &
            "         PR_REDUCAO_ST," &
            "         AL_IPI," &
            "         Al_ICMS_SUBST," &
            "         AL_MARGEM_SUBST," &
            "         AL_PIS," &
            "         AL_COFINS," &
            "         VL_BASE_ICMS," &
            "         VL_BASE_ICMS_SUBST," &
            "         VL_ICMS," &
            "         VL_ICMS_SUBST," &
            "         VL_BASE_IPI," &
            "         Vl_IPI," &
            "         Vl_PIS," &
            "         Vl_COFINS," &
            "         VL_COMISSAO," &
            "         PR_DESCONTO," &
            "         VL_DESCONTO," &
            "         VL_DESCONTO_ITEM," &
            "         VL_DESCONTO_RATEADO," &
            "         VL_FRETE_ITEM," &
            "         VL_SEGURO," &
            "         VL_OUTRAS," &
            "         VL_UNITARIO_MOEDA," &
            "         VL_TOTAL_MOEDA," &
            "         NR_PESO_LIQUIDO," &
            "         VL_DESCONTO_AUTOMATICO," &
            "         PR_DESCONTO_AUTOMATICO," &
            "         VL_UNITARIO_VENDA," &
            "         DS_OBS_INTERNA," &
            "         DS_OBS," &
            "         DS_OBS_ITENS," &
            "         VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, CD_CME," &
            "         DS_CME )" & ObeterSqlRelatorioCarteiraServico(where))

    End Sub

    ''' <summary>
    ''' Builds the SELECT ... FROM ... WHERE ... GROUP BY text that feeds the INSERT; the filter is
    ''' spliced in unchanged, so the caller must qualify its columns first.
    ''' </summary>
    Private Function ObeterSqlRelatorioCarteiraServico(filtro As String) As String

        Dim sql = New StringBuilder(0)

        sql.AppendLine("SELECT ")
        ' The user code is written as a literal so every inserted row carries CD_USUARIO for the
        ' current user.
        sql.AppendLine(String.Format("       {0},", Variaveis.Codigo_Usuario))
        sql.AppendLine("       PEDIDOS.CD_PEDIDO,")
        sql.AppendLine("       PEDIDOS.CD_ORCAMENTO,")
        sql.AppendLine("       PEDIDOS.CD_STATUS,")
        sql.AppendLine("       PEDIDOS.CD_ITEM,")
        sql.AppendLine("       PEDIDOS.CD_EMPRESA,")
        sql.AppendLine("       PEDIDOS.CD_FILIAL,")
        ' Lands in TMP_PEDIDOS.CD_MATERIAL, so service and material rows share the same temporary
        ' columns.
        sql.AppendLine("       PEDIDOS.CD_SERVICO,")
        sql.AppendLine("       PEDIDOS.CD_CLIENTE,")
        sql.AppendLine("       PEDIDOS.CD_GRUPO_ENTIDADE,")
        sql.AppendLine("       PEDIDOS.CD_GRUPO,")
        sql.AppendLine("       PEDIDOS.CD_VENDEDOR,")
        ' Prefers the parcel's carteira when a parcel row was joined; this expression must match
        ' its GROUP BY counterpart exactly.
        sql.AppendLine("       ISNULL(PARCELAS.CD_CARTEIRA, PEDIDOS.CD_CARTEIRA) AS CD_CARTEIRA,")
        ' Without a payment-form row, the order's own payment form is used instead.
        sql.AppendLine("    ISNULL(FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO, PEDIDOS.CD_FORMA_PAGAMENTO) AS CD_FORMA_PAGAMENTO,")
        sql.AppendLine("       PEDIDOS.DS_SERVICO,")
        sql.AppendLine("       PEDIDOS.DS_UNIDADE,")
        sql.AppendLine("       PEDIDOS.DT_EMISSAO,")
        sql.AppendLine("       PEDIDOS.DT_ENTREGA,")
        sql.AppendLine("       PEDIDOS.NR_QUANTIDADE,")
        sql.AppendLine("       PEDIDOS.VL_UNITARIO,")
        sql.AppendLine("    (CASE")
        ' Prorates the item total by each parcel's share of the order total, or by the payment
        ' form's value when no parcel matched. For example, order total 1000, item total 200 and a
        ' parcel of 250 give 250 / 1000 * 200 = 50. NULLIF turns a zero order total into NULL, so
        ' the SUM is NULL and ISNULL yields 0 instead of a division error.
        sql.AppendLine("            WHEN FORMAS_PAGAMENTO.VL_VALOR IS NOT NULL THEN ISNULL(SUM(((ISNULL(PARCELAS.VL_PARCELA, FORMAS_PAGAMENTO.VL_VALOR) / NULLIF(PEDIDOS.VL_TOTAL, 0)) * PEDIDOS.VL_TOTAL_ITEM)), 0)")
        ' With no payment form joined, the item's full total is summed unchanged.
        sql.AppendLine("            ELSE SUM(PEDIDOS.VL_TOTAL_ITEM)")
        sql.AppendLine("        END) VL_TOTAL_ITEM,       ")
        sql.AppendLine("       PEDIDOS.VL_FRETE,")
        sql.AppendLine("       PEDIDOS.VL_TOTAL,")
        sql.AppendLine("       PEDIDOS.NR_PESO_BRUTO,")
        sql.AppendLine("       PEDIDOS.PR_COMISSAO,")
        sql.AppendLine("       PEDIDOS.AL_ICMS,")
        sql.AppendLine("       PEDIDOS.PR_REDUCAO,")
        sql.AppendLine("       PEDIDOS.PR_REDUCAO_ST,")
        sql.AppendLine("       PEDIDOS.AL_IPI,")
        sql.AppendLine("       PEDIDOS.AL_ICMS_SUBST,")
        sql.AppendLine("       PEDIDOS.AL_MARGEM_SUBST,")
        sql.AppendLine("       PEDIDOS.AL_PIS,")
        sql.AppendLine("       PEDIDOS.AL_COFINS,")
        sql.AppendLine("       PEDIDOS.VL_BASE_ICMS,")
        sql.AppendLine("       PEDIDOS.VL_BASE_ICMS_SUBST,")
        sql.AppendLine("       PEDIDOS.VL_ICMS,")
        sql.AppendLine("       PEDIDOS.VL_ICMS_SUBST,")
        sql.AppendLine("       PEDIDOS.VL_BASE_IPI,")
        sql.AppendLine("       PEDIDOS.VL_IPI,")
        sql.AppendLine("       PEDIDOS.VL_PIS,")
        sql.AppendLine("       PEDIDOS.VL_COFINS,")
        sql.AppendLine("       PEDIDOS.VL_COMISSAO,")
        sql.AppendLine("       PEDIDOS.PR_DESCONTO,")
        sql.AppendLine("       PEDIDOS.VL_DESCONTO,")
        sql.AppendLine("       PEDIDOS.VL_DESCONTO_ITEM,")
        sql.AppendLine("       PEDIDOS.VL_DESCONTO_RATEADO,")
        sql.AppendLine("       PEDIDOS.VL_FRETE_ITEM,")
        sql.AppendLine("       PEDIDOS.VL_SEGURO,")
        sql.AppendLine("       PEDIDOS.VL_OUTRAS,")
        sql.AppendLine("       PEDIDOS.VL_UNITARIO_MOEDA,")
        sql.AppendLine("       PEDIDOS.VL_TOTAL_MOEDA,")
        sql.AppendLine("       PEDIDOS.NR_PESO_LIQUIDO,")
        sql.AppendLine("       PEDIDOS.VL_DESCONTO_AUTOMATICO,")
        sql.AppendLine("       PEDIDOS.PR_DESCONTO_AUTOMATICO,")
        sql.AppendLine("       PEDIDOS.VL_UNITARIO_VENDA,")
        sql.AppendLine("       PEDIDOS.DS_OBS_INTERNA,")
        sql.AppendLine("       PEDIDOS.DS_OBS,")
        sql.AppendLine("       PEDIDOS.DS_OBS_ITENS,")
        ' The four zeros fill VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM and VL_M2_CALCULADO, which
        ' have no source in this view.
        sql.AppendLine("       0,")
        sql.AppendLine("       0,")
        sql.AppendLine("       0,")
        sql.AppendLine("       0,")
        sql.AppendLine("       PEDIDOS.CD_CME,")
        sql.AppendLine("       PEDIDOS.DS_CME")

        sql.AppendLine("FROM SRE_REL_PEDIDOS_SERVICOS PEDIDOS")
        ' One order can match several payment forms, so item rows are multiplied here; the SUM and
        ' GROUP BY fold them back per carteira and payment form.
        sql.AppendLine("LEFT JOIN TBL_PEDIDOS_FORMAS_PAGAMENTO FORMAS_PAGAMENTO ON PEDIDOS.CD_PEDIDO = FORMAS_PAGAMENTO.CD_LANCAMENTO")
        ' Each payment form can have several parcels, adding further rows whose prorated values
        ' are summed.
        sql.AppendLine("LEFT JOIN TBL_PEDIDOS_PARCELAS PARCELAS ON FORMAS_PAGAMENTO.CD_PAGAMENTO = PARCELAS.CD_PAGAMENTO")
        'Inserir aqui Filtros
        sql.AppendLine(String.Format(" WHERE ({0})", filtro))


        ' Every non-aggregated select expression must appear here, including both ISNULL
        ' expressions written identically. A column added to the SELECT needs a matching entry,
        ' while the constant zeros need none.
        sql.AppendLine("GROUP BY PEDIDOS.CD_PEDIDO,")
        sql.AppendLine("         PEDIDOS.CD_ORCAMENTO,")
        sql.AppendLine("         PEDIDOS.CD_STATUS,")
        sql.AppendLine("         PEDIDOS.CD_ITEM,")
        sql.AppendLine("         PEDIDOS.CD_EMPRESA,")
        sql.AppendLine("         PEDIDOS.CD_FILIAL,")
        sql.AppendLine("         PEDIDOS.CD_SERVICO,")
        sql.AppendLine("         PEDIDOS.CD_CLIENTE,")
        sql.AppendLine("         PEDIDOS.CD_GRUPO_ENTIDADE,")
        sql.AppendLine("         PEDIDOS.CD_GRUPO,")
        sql.AppendLine("         PEDIDOS.CD_VENDEDOR,")
        sql.AppendLine("         ISNULL(PARCELAS.CD_CARTEIRA, PEDIDOS.CD_CARTEIRA),")
        sql.AppendLine("         ISNULL(FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO, PEDIDOS.CD_FORMA_PAGAMENTO),")
        sql.AppendLine("         PEDIDOS.DS_SERVICO,")
        sql.AppendLine("         PEDIDOS.DS_UNIDADE,")
        sql.AppendLine("         PEDIDOS.DT_EMISSAO,")
        sql.AppendLine("         PEDIDOS.DT_ENTREGA,")
        sql.AppendLine("         PEDIDOS.NR_QUANTIDADE,")
        sql.AppendLine("         PEDIDOS.VL_UNITARIO,")
        sql.AppendLine("         PEDIDOS.VL_FRETE,")
        sql.AppendLine("         PEDIDOS.VL_TOTAL,")
        sql.AppendLine("         PEDIDOS.NR_PESO_BRUTO,")
        sql.AppendLine("         PEDIDOS.PR_COMISSAO,")
        sql.AppendLine("         PEDIDOS.AL_ICMS,")
        sql.AppendLine("         PEDIDOS.PR_REDUCAO,")
        sql.AppendLine("         PEDIDOS.PR_REDUCAO_ST,")
        sql.AppendLine("         PEDIDOS.AL_IPI,")
        sql.AppendLine("         PEDIDOS.AL_ICMS_SUBST,")
        sql.AppendLine("         PEDIDOS.AL_MARGEM_SUBST,")
        sql.AppendLine("         PEDIDOS.AL_PIS,")
        sql.AppendLine("         PEDIDOS.AL_COFINS,")
        sql.AppendLine("         PEDIDOS.VL_BASE_ICMS,")
        sql.AppendLine("         PEDIDOS.VL_BASE_ICMS_SUBST,")
        sql.AppendLine("         PEDIDOS.VL_ICMS,")
        sql.AppendLine("         PEDIDOS.VL_ICMS_SUBST,")
        sql.AppendLine("         PEDIDOS.VL_BASE_IPI,")
        sql.AppendLine("         PEDIDOS.VL_IPI,")
        sql.AppendLine("         PEDIDOS.VL_PIS,")
        sql.AppendLine("         PEDIDOS.VL_COFINS,")
        sql.AppendLine("         PEDIDOS.VL_COMISSAO,")
        sql.AppendLine("         PEDIDOS.PR_DESCONTO,")
        sql.AppendLine("         PEDIDOS.VL_DESCONTO,")
        sql.AppendLine("         PEDIDOS.VL_DESCONTO_ITEM,")
        sql.AppendLine("         PEDIDOS.VL_DESCONTO_RATEADO,")
        sql.AppendLine("         PEDIDOS.VL_FRETE_ITEM,")
        sql.AppendLine("         PEDIDOS.VL_SEGURO,")
        sql.AppendLine("         PEDIDOS.VL_OUTRAS,")
        sql.AppendLine("         PEDIDOS.VL_UNITARIO_MOEDA,")
        sql.AppendLine("         PEDIDOS.VL_TOTAL_MOEDA,")
        sql.AppendLine("         PEDIDOS.NR_PESO_LIQUIDO,")
        sql.AppendLine("         PEDIDOS.VL_DESCONTO_AUTOMATICO,")
        sql.AppendLine("         PEDIDOS.PR_DESCONTO_AUTOMATICO,")
        sql.AppendLine("         PEDIDOS.VL_UNITARIO_VENDA,")
        sql.AppendLine("         PEDIDOS.DS_OBS_INTERNA,")
        sql.AppendLine("         PEDIDOS.DS_OBS,")
        sql.AppendLine("         PEDIDOS.DS_OBS_ITENS,")
        sql.AppendLine("         PEDIDOS.CD_CME,")
        sql.AppendLine("         PEDIDOS.DS_CME,")
        ' VL_VALOR is grouped so the CASE can test it outside an aggregate; payment forms with
        ' different values therefore stay in separate rows.
        sql.AppendLine("          FORMAS_PAGAMENTO.VL_VALOR")

        Return sql.ToString

    End Function
#End Region
End Class
