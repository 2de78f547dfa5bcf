' Builds five SQL Server derived tables as fixed text, each listing item-level rows with company,
' branch, customer, issue date, quantity, a document or coupon number and the split-cost
' competence date. The sources are product invoice items, service invoice items, point-of-sale
' items, emitted notes filtered by operation, status and return type, and invoice items with
' average cost. Every function returns a parenthesized SELECT ending in "AS TABELA", so the text
' only runs once a caller places it in the FROM clause of a larger statement. The builders take no
' arguments, share no state and can be called in any order. Their column sets differ, with the
' money column named VL_TOTAL_NF, VL_TOTAL or VL_CUSTO_MEDIO, so a caller must know which builder
' it embeds.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Imposto

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the product invoice item query, which yields a net item value in VL_TOTAL_NF and
    ''' keeps only items that have a cost ledger row with CD_ORIGEM 41. Every table carries WITH
    ''' (NOLOCK), so reads take no shared locks and can see uncommitted rows.
    ''' </summary>
    Private Function ObterSqlRelatorioFaturamento() As String

        Dim txtSql As New StringBuilder

        txtSql.AppendLine("(SELECT  ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO.CD_EMPRESA, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO.CD_FILIAL, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO.CD_CLIENTE, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO.DT_EMISSAO, ")
        ' Only VL_FCP_ST is wrapped in ISNULL, so a NULL in any other term makes the whole sum
        ' NULL. Example: total 100, ICMS subst 10, IPI 5, freight 3, prorated discount 2, item
        ' discount 1, FCP_ST NULL and the other terms 0 gives 100+10+5+3-2-1 = 115.
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL + TBL_NOTAS_FATURAMENTO_ITENS.VL_ICMS_SUBST + TBL_NOTAS_FATURAMENTO_ITENS.Vl_IPI + TBL_NOTAS_FATURAMENTO_ITENS.VL_FRETE + TBL_NOTAS_FATURAMENTO_ITENS.VL_SEGURO + TBL_NOTAS_FATURAMENTO_ITENS.VL_OUTRAS - TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_RATEADO + TBL_NOTAS_FATURAMENTO_ITENS.VL_PRE_EMPREGO - TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_ITEM - TBL_NOTAS_FATURAMENTO_ITENS.VL_DESCONTO_PIS_COFINS + TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_ICMS_SUBST + TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_IPI + ISNULL(TBL_NOTAS_FATURAMENTO_ITENS.VL_FCP_ST, 0) AS VL_TOTAL_NF, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE, ")
        txtSql.AppendLine("	TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO,")
        txtSql.AppendLine("	TBL_CUSTOS_DESDOBRADOS.DT_COMPETENCIA AS DT_COMPETENCIA_DESDOBRAMENTO")
        txtSql.AppendLine(" FROM TBL_STATUS WITH (NOLOCK) ")
        ' Each ON below closes the most recently opened join that has no condition yet, so these
        ' lines nest like parentheses. Moving or splitting a line changes which tables a condition
        ' pairs, and the status and customer conditions come last because they close the two
        ' outermost joins.
        txtSql.AppendLine(" INNER JOIN TBL_ENTIDADES WITH (NOLOCK)")
        txtSql.AppendLine(" RIGHT OUTER JOIN TBL_MATERIAIS WITH (NOLOCK) ")
        txtSql.AppendLine(" INNER JOIN TBL_NOTAS_FATURAMENTO WITH (NOLOCK) ")
        txtSql.AppendLine(" INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL ")
        txtSql.AppendLine(" LEFT OUTER JOIN TBL_MATERIAIS_ESTOQUE WITH (NOLOCK) ")
        txtSql.AppendLine(" RIGHT OUTER JOIN TBL_MATERIAIS_KARDEX_CUSTO WITH (NOLOCK) ON TBL_MATERIAIS_ESTOQUE.CD_EMPRESA = TBL_MATERIAIS_KARDEX_CUSTO.CD_EMPRESA ")
        txtSql.AppendLine(" AND TBL_MATERIAIS_ESTOQUE.CD_MATERIAL = TBL_MATERIAIS_KARDEX_CUSTO.CD_MATERIAL ")
        txtSql.AppendLine(" AND TBL_MATERIAIS_ESTOQUE.CD_FILIAL = TBL_MATERIAIS_KARDEX_CUSTO.CD_FILIAL ON TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = TBL_MATERIAIS_KARDEX_CUSTO.CD_LANCAMENTO ")
        txtSql.AppendLine(" AND TBL_NOTAS_FATURAMENTO_ITENS.CD_ID = TBL_MATERIAIS_KARDEX_CUSTO.CD_ITEM ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_FATURAMENTO.CD_CLIENTE ON TBL_STATUS.CD_STATUS = TBL_NOTAS_FATURAMENTO.CD_STATUS ")
        ' A note item that matches two split-cost rows comes out twice, once per row, and an item
        ' with none gets a NULL competence date.
        txtSql.AppendLine(" LEFT JOIN TBL_CUSTOS_DESDOBRADOS ON TBL_CUSTOS_DESDOBRADOS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO AND TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM = 2 AND TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM = TBL_CUSTOS_DESDOBRADOS.CD_ITEM")
        ' The filter sits in WHERE rather than in the outer join, so items without a matching cost
        ' ledger row drop out, because their NULL CD_ORIGEM fails the comparison.
        txtSql.AppendLine(" WHERE (TBL_MATERIAIS_KARDEX_CUSTO.CD_ORIGEM = 41)) AS TABELA")

        Return txtSql.ToString

    End Function

    ''' <summary>
    ''' Returns the service invoice item query. It has no cost ledger join and no WHERE clause, so
    ''' every service item whose note series exists in TBL_EMPRESAS_FILIAIS_SERIE_NOTAS is listed.
    ''' </summary>
    Private Function ObterSqlRelatorioFaturamentoServico() As String

        Dim txtSql As New StringBuilder

        txtSql.AppendLine("(SELECT ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO,  ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ITEM,")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.CD_EMPRESA,  ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.CD_FILIAL,  ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.CD_CLIENTE, ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.DT_EMISSAO,  ")
        ' The net value only subtracts three discounts. For example, 200 - 10 prorated - 5 item -
        ' 15 retentions = 170, and a NULL in any term makes the result NULL.
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO_SERVICOS.VL_TOTAL - TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_RATEADO - TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_ITEM - TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_RETENCOES AS VL_TOTAL_NF,  ")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO_SERVICOS.NR_QUANTIDADE,  ")
        ' This column appears only in this builder, so its column list has one more entry than the
        ' product invoice query.
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.CD_STATUS,")
        txtSql.AppendLine("		TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO,")
        txtSql.AppendLine("		TBL_CUSTOS_DESDOBRADOS.DT_COMPETENCIA AS DT_COMPETENCIA_DESDOBRAMENTO")
        txtSql.AppendLine("     FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WITH (NOLOCK)  ")
        txtSql.AppendLine("     INNER JOIN TBL_NOTAS_FATURAMENTO WITH (NOLOCK)  ")
        txtSql.AppendLine("     INNER JOIN TBL_NOTAS_FATURAMENTO_SERVICOS WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO ")
        ' This ON closes the outer join with the series table, so a note whose CD_SERIE_NF has no
        ' series row is excluded.
        txtSql.AppendLine("															 ON TBL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SERIE = TBL_NOTAS_FATURAMENTO.CD_SERIE_NF  ")
        txtSql.AppendLine("     LEFT OUTER JOIN TBL_ENTIDADES AS TBL_ENTIDADES_VENDEDOR WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO_SERVICOS.CD_VENDEDOR = TBL_ENTIDADES_VENDEDOR.CD_ENTIDADE  ")
        ' The match is on the note and the service item, so each service item pairs only with its
        ' own split-cost rows.
        txtSql.AppendLine("     LEFT OUTER JOIN dbo.TBL_CUSTOS_DESDOBRADOS ON dbo.TBL_CUSTOS_DESDOBRADOS.CD_LANCAMENTO = dbo.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO AND TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM = 2 AND TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ITEM = TBL_CUSTOS_DESDOBRADOS.CD_ITEM) AS TABELA")

        Return txtSql.ToString

    End Function

    ''' <summary>
    ''' Returns the point-of-sale item query, with average cost and a net item value, restricted to
    ''' cost ledger rows with CD_ORIGEM 44 and to items whose X_CANCELADO is 0.
    ''' </summary>
    Private Function ObterSqlRelatorioFaturamentoPdv() As String

        Dim txtSql As New StringBuilder

        txtSql.AppendLine("(SELECT ")
        ' Because the ledger joins on CD_LANCAMENTO = CD_PDV, this column carries the sale's
        ' CD_PDV.
        txtSql.AppendLine("	TBL_MATERIAIS_KARDEX_CUSTO.CD_LANCAMENTO,  ")
        txtSql.AppendLine("	TBL_PDV_ITENS.CD_ITEM,  ")
        txtSql.AppendLine("	TBL_PDV.CD_EMPRESA,  ")
        txtSql.AppendLine("    TBL_PDV.CD_FILIAL,  ")
        txtSql.AppendLine("    TBL_PDV.CD_CLIENTE,  ")
        ' Aliased to DT_EMISSAO so the date column has the same name as in the invoice queries.
        txtSql.AppendLine("	TBL_PDV.DT_LANCAMENTO AS DT_EMISSAO,  ")
        txtSql.AppendLine("	TBL_MATERIAIS_KARDEX_CUSTO.VL_CUSTO_MEDIO,  ")
        txtSql.AppendLine("	TBL_PDV_ITENS.NR_QUANTIDADE,  ")
        txtSql.AppendLine("	TBL_PDV.NR_CUPOM_FISCAL,  ")
        ' Only the item surcharge is wrapped in ISNULL. Example: total 50, ICMS subst 0, prorated
        ' surcharge 2, item surcharge NULL treated as 0, prorated discount 1 and item discount 3
        ' gives 50+0+2+0-1-3 = 48.
        txtSql.AppendLine("	TBL_PDV_ITENS.VL_TOTAL + TBL_PDV_ITENS.VL_ICMS_SUBST + TBL_PDV_ITENS.VL_ACRESCIMO_RATEADO + ISNULL(TBL_PDV_ITENS.VL_ACRESCIMO_ITEM, 0) - TBL_PDV_ITENS.VL_DESCONTO_RATEADO - TBL_PDV_ITENS.VL_DESCONTO_ITEM AS VL_TOTAL_NF,  ")
        txtSql.AppendLine("    TBL_CUSTOS_DESDOBRADOS.DT_COMPETENCIA AS DT_COMPETENCIA_DESDOBRAMENTO")
        txtSql.AppendLine("  FROM TBL_PDV_REDUCAO_Z WITH (NOLOCK)  ")
        ' The right outer join keeps sales that have no Z reduction record.
        txtSql.AppendLine("  RIGHT OUTER JOIN TBL_PDV WITH (NOLOCK)  ")
        txtSql.AppendLine("  INNER JOIN TBL_PDV_ITENS WITH (NOLOCK) ON TBL_PDV.CD_PDV = TBL_PDV_ITENS.CD_PDV  ")
        txtSql.AppendLine("  INNER JOIN TBL_MATERIAIS WITH (NOLOCK) ON TBL_PDV_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL  ")
        txtSql.AppendLine("  INNER JOIN TBL_MATERIAIS_KARDEX_CUSTO WITH (NOLOCK) ON TBL_PDV_ITENS.CD_PDV = TBL_MATERIAIS_KARDEX_CUSTO.CD_LANCAMENTO  ")
        ' This ON closes the right outer join with TBL_PDV_REDUCAO_Z, after the item, material and
        ' ledger joins have been stated.
        txtSql.AppendLine("  AND TBL_PDV_ITENS.CD_ID = TBL_MATERIAIS_KARDEX_CUSTO.CD_ITEM ON TBL_PDV_REDUCAO_Z.CD_LANCAMENTO = TBL_PDV.CD_REDUCAO_Z  ")
        txtSql.AppendLine("  INNER JOIN TBL_MATERIAIS_ESTOQUE WITH (NOLOCK) ON TBL_MATERIAIS_KARDEX_CUSTO.CD_FILIAL = TBL_MATERIAIS_ESTOQUE.CD_FILIAL  ")
        txtSql.AppendLine("  AND TBL_MATERIAIS_KARDEX_CUSTO.CD_MATERIAL = TBL_MATERIAIS_ESTOQUE.CD_MATERIAL  ")
        txtSql.AppendLine("  LEFT OUTER JOIN TBL_STATUS WITH (NOLOCK) ON TBL_PDV.CD_STATUS = TBL_STATUS.CD_STATUS ")
        ' The match is by sale and origin 6 only, not by item, so each item pairs with every
        ' split-cost row of its sale. Three items and two split rows give six output rows.
        txtSql.AppendLine("  LEFT OUTER JOIN TBL_CUSTOS_DESDOBRADOS ON TBL_CUSTOS_DESDOBRADOS.CD_LANCAMENTO = TBL_PDV.CD_PDV AND TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM = 6")
        txtSql.AppendLine("  WHERE (TBL_MATERIAIS_KARDEX_CUSTO.CD_ORIGEM = 44) AND  ")
        txtSql.AppendLine("        (TBL_PDV_ITENS.X_CANCELADO = 0)) AS TABELA")

        Return txtSql.ToString

    End Function

    ''' <summary>
    ''' Returns emitted notes that pass fixed filters on operation, status, return type, the CME
    ''' report flag, the absence of a referenced POS coupon, and cost ledger CD_ORIGEM 2. The value
    ''' column is named VL_TOTAL.
    ''' </summary>
    Private Function ObterSqlRelatorioOutrasNotasDevolucao() As String

        Dim txtSql As New StringBuilder

        ' CD_NOTA is aliased to CD_LANCAMENTO, and CD_ENTIDADE to CD_CLIENTE below, so these
        ' columns share names with the other builders.
        txtSql.AppendLine("(SELECT TBL_NOTAS_EMITIDAS.CD_NOTA AS CD_LANCAMENTO, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM, ")
        ' Here CD_FILIAL comes before CD_EMPRESA, the reverse of the other builders. Any
        ' combination of these results by column position rather than by name would pair them
        ' differently.
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS.CD_FILIAL, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS.CD_EMPRESA, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS.CD_ENTIDADE AS CD_CLIENTE, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS.DT_EMISSAO, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS_ITENS.VL_TOTAL + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_ICMS_SUBST + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_FRETE + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_SEGURO + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_OUTRAS - dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_RATEADO + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_PRE_EMPREGO - dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_ITEM + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_AJUSTE_ICMS_SUBST + dbo.TBL_NOTAS_EMITIDAS_ITENS.VL_AJUSTE_IPI AS VL_TOTAL, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE, ")
        txtSql.AppendLine("		TBL_NOTAS_EMITIDAS.NR_DOCUMENTO,")
        txtSql.AppendLine("	    TBL_CUSTOS_DESDOBRADOS.DT_COMPETENCIA AS DT_COMPETENCIA_DESDOBRAMENTO")
        txtSql.AppendLine("   FROM TBL_MATERIAIS_SUBGRUPO WITH (NOLOCK) ")
        txtSql.AppendLine("   JOIN TBL_MATERIAIS WITH (NOLOCK) ON dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO = dbo.TBL_MATERIAIS.CD_SUBGRUPO ")
        txtSql.AppendLine("   JOIN TBL_NOTAS_EMITIDAS WITH (NOLOCK) ")
        txtSql.AppendLine("   JOIN TBL_NOTAS_EMITIDAS_ITENS WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA ")
        ' The second ON closes the join that connects materials to the note items opened above, so
        ' materials attach through each item's CD_MATERIAL.
        txtSql.AppendLine("   JOIN TBL_TIPO_DOCUMENTOS WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO = dbo.TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO ON dbo.TBL_MATERIAIS.CD_MATERIAL = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
        txtSql.AppendLine("   JOIN TBL_CME WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_CME = dbo.TBL_CME.CD_CME ")
        txtSql.AppendLine("   JOIN TBL_ENTIDADES AS TBL_ENTIDADES_CLIENTES WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS.CD_ENTIDADE = TBL_ENTIDADES_CLIENTES.CD_ENTIDADE ")
        txtSql.AppendLine("   JOIN TBL_STATUS WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS.CD_STATUS = dbo.TBL_STATUS.CD_STATUS ")
        ' This is an inner join, so items without a matching seller entity are left out.
        txtSql.AppendLine("   JOIN TBL_ENTIDADES AS TBL_ENTIDADES_VENDEDOR WITH (NOLOCK) ON dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_VENDEDOR = TBL_ENTIDADES_VENDEDOR.CD_ENTIDADE ")
        ' The ledger is matched through CD_ID_ITEM_LANCAMENTO rather than CD_ITEM. The CD_ORIGEM
        ' test in WHERE drops rows with no ledger match, so this left join behaves like an inner
        ' one.
        txtSql.AppendLine("   LEFT JOIN dbo.TBL_MATERIAIS_KARDEX_CUSTO ON dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_LANCAMENTO AND TBL_NOTAS_EMITIDAS_ITENS.CD_ID = dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_ID_ITEM_LANCAMENTO ")
        ' Together with the CD_PDV IS NULL test, this keeps notes that have no referenced coupon
        ' row or only rows with a NULL CD_PDV.
        txtSql.AppendLine("   LEFT JOIN dbo.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS.CD_NOTA ")
        txtSql.AppendLine("   LEFT JOIN dbo.TBL_NOTAS_FATURAMENTO ON dbo.TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA = dbo.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO ")
        txtSql.AppendLine("   LEFT JOIN dbo.TBL_ENTIDADES AS TBL_ENTIDADES_VENDEDOR_SUPERVISOR WITH (NOLOCK) ON TBL_ENTIDADES_VENDEDOR.CD_VENDEDOR_SUPERVISOR = TBL_ENTIDADES_VENDEDOR_SUPERVISOR.CD_ENTIDADE ")
        ' The split-cost match uses the note and origin 7 but not the item, so every item of a
        ' note repeats once per split-cost row of that note.
        txtSql.AppendLine("   LEFT JOIN TBL_CUSTOS_DESDOBRADOS ON TBL_CUSTOS_DESDOBRADOS.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA AND TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM = 7")
        txtSql.AppendLine("   WHERE (TBL_TIPO_DOCUMENTOS.CD_OPERACAO = 1) ")
        txtSql.AppendLine("     AND (TBL_NOTAS_EMITIDAS.CD_STATUS = 2) ")
        txtSql.AppendLine("     AND (TBL_TIPO_DOCUMENTOS.CD_TIPO_DEVOLUCAO IN (1, 2, 5, 6, 7)) ")
        txtSql.AppendLine("     AND (TBL_CME.X_EXIBIR_REL_FATURAMENTO = 1) ")
        txtSql.AppendLine("     AND (TBL_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS.CD_PDV IS NULL) ")
        txtSql.AppendLine("     AND (TBL_MATERIAIS_KARDEX_CUSTO.CD_ORIGEM = 2)) AS TABELA")

        Return txtSql.ToString

    End Function

    ''' <summary>
    ''' Returns invoice items with the ledger average cost instead of a net value, limited to ledger
    ''' rows with CD_ORIGEM 41.
    ''' </summary>
    Private Function ObterSqlRelatorioFaturamentoDRE() As String

        Dim txtSql As New StringBuilder

        txtSql.AppendLine("(SELECT ")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO,")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM,")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO.CD_EMPRESA,")
        txtSql.AppendLine("    dbo.TBL_NOTAS_FATURAMENTO.CD_FILIAL,")
        txtSql.AppendLine("    dbo.TBL_NOTAS_FATURAMENTO.CD_CLIENTE,")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO.DT_EMISSAO,")
        txtSql.AppendLine("	dbo.TBL_MATERIAIS_KARDEX_CUSTO.VL_CUSTO_MEDIO,")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE,")
        txtSql.AppendLine("	dbo.TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO,")
        txtSql.AppendLine("    dbo.TBL_CUSTOS_DESDOBRADOS.DT_COMPETENCIA AS DT_COMPETENCIA_DESDOBRAMENTO   ")
        txtSql.AppendLine("FROM dbo.TBL_ENTIDADES WITH (NOLOCK)")
        ' The full outer join could add entity rows with no note. The ledger test in WHERE removes
        ' them because their CD_ORIGEM is NULL, and the same test removes notes without a customer
        ' entity.
        txtSql.AppendLine("FULL OUTER JOIN dbo.TBL_NFE_STATUS_RETORNO WITH (NOLOCK)")
        txtSql.AppendLine("RIGHT OUTER JOIN dbo.TBL_STATUS WITH (NOLOCK)")
        txtSql.AppendLine("INNER JOIN dbo.TBL_NOTAS_FATURAMENTO WITH (NOLOCK)")
        txtSql.AppendLine("INNER JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS WITH (NOLOCK) ON dbo.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        txtSql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS_KARDEX_CUSTO WITH (NOLOCK) ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_LANCAMENTO")
        txtSql.AppendLine("AND dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID = dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_ITEM")
        txtSql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS_ESTOQUE WITH (NOLOCK) ON dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_MATERIAL = dbo.TBL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        txtSql.AppendLine("AND dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_FILIAL = dbo.TBL_MATERIAIS_ESTOQUE.CD_FILIAL")
        txtSql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS WITH (NOLOCK) ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = dbo.TBL_MATERIAIS.CD_MATERIAL")
        ' Items copied into emitted notes are matched by origin note and item, so an item imported
        ' into several notes appears once per import.
        txtSql.AppendLine("LEFT OUTER JOIN dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS")
        txtSql.AppendLine("LEFT OUTER JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS ON dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_NOTA = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA")
        txtSql.AppendLine("AND dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_ITEM = dbo.TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM")
        txtSql.AppendLine("AND dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM = dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS.CD_ITEM_ORIGEM ON dbo.TBL_STATUS.CD_STATUS = dbo.TBL_NOTAS_FATURAMENTO.CD_STATUS ON dbo.TBL_NFE_STATUS_RETORNO.CD_STATUS_RETORNO = dbo.TBL_NOTAS_FATURAMENTO.CD_STATUS_NFE_RETORNO ON dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        ' This left join keeps notes without split-cost rows and matches split costs of origin 2
        ' by note and item.
        txtSql.AppendLine("LEFT JOIN TBL_CUSTOS_DESDOBRADOS ON TBL_CUSTOS_DESDOBRADOS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO AND TBL_CUSTOS_DESDOBRADOS.CD_ORIGEM = 2 AND dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM = TBL_CUSTOS_DESDOBRADOS.CD_ITEM")
        ' Closes the derived table after the WHERE clause, so the text must be embedded rather
        ' than run on its own.
        txtSql.AppendLine("WHERE (dbo.TBL_MATERIAIS_KARDEX_CUSTO.CD_ORIGEM = 41)) AS TABELA")

        Return txtSql.ToString

    End Function

End Class
