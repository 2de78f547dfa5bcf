' Builds SQL text for billing reports over the service-note tables and returns it as a string;
' nothing here runs a query. One builder produces an INSERT ... SELECT that writes grouped rows
' into a temporary table. Each row covers one note, payment form, installment CD_CARTEIRA, seller
' and material classification, and carries the summed installment or payment values. The other
' builder produces a SELECT of individual service items with client, status, due-date, user and
' CD_CARTEIRA details. Both put the user code from Variaveis.Codigo_Usuario in the first column
' and match columns by position, not by name, so the order of the appended lines is part of what
' callers receive.
Imports System.Text

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an INSERT into TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO fed by the derived table
    ''' CarteiraAgrupada. relatorioCarteiraAgrupada only decides what goes into the VL_TOTAL column,
    ''' and filtroServico and filtroCompetencia are pasted verbatim into the final WHERE. With no As
    ''' clause the function returns Object, holding the String from StringBuilder.ToString.
    ''' </summary>
    Private Function MontarPesquisaRelatorioFaturamentoCarteiraAgrupada(relatorioCarteiraAgrupada As Boolean, filtroServico As String, filtroCompetencia As String)
        Dim StrSQL As New StringBuilder()
        ' The SELECT below fills these 28 columns by position, so a column added or moved here
        ' needs its matching expression at the same place in the list that follows.
        StrSQL.AppendLine("INSERT INTO DBO.TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO(CD_USUARIO, CD_STATUS, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, VL_TOTAL_LANCAMENTO, VL_PRODUTOS, VL_SERVICOS, VL_ACRESCIMO, VL_ACRESCIMO_ITEM, VL_DESCONTO, VL_DESCONTO_ITEM, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_ORIGEM, VL_FRETE, VL_OUTRAS, CD_CLASSIFICACAO, VL_IMPOSTO_RETIDO_SERVICOS, CD_OBRA, CD_ENTIDADE_PDV_FORMAS_PAGAMENTO_MULTIPLAS)")
        ' Every inserted row is tagged with the user code, which is written into the SQL as a
        ' literal.
        StrSQL.AppendLine(String.Format("SELECT {0},", Variaveis.Codigo_Usuario))
        StrSQL.AppendLine("       CD_STATUS,")
        StrSQL.AppendLine("       CarteiraAgrupada.CD_LANCAMENTO,")
        StrSQL.AppendLine("       CD_EMPRESA,")
        StrSQL.AppendLine("       CD_FILIAL,")
        StrSQL.AppendLine("       CD_CLIENTE,")
        StrSQL.AppendLine("       CarteiraAgrupada.CD_CARTEIRA,")
        StrSQL.AppendLine("       CarteiraAgrupada.CD_FORMA_PAGAMENTO,")
        StrSQL.AppendLine("       DT_EMISSAO,")
        ' A note with no document number is stored as 0 instead of NULL.
        StrSQL.AppendLine("       ISNULL(NR_DOCUMENTO, 0),")
        ' When relatorioCarteiraAgrupada is True, VL_TOTAL gets the grouped payment amount, the
        ' same value as VL_SERVICOS; otherwise it gets the note's own VL_TOTAL, repeated on each
        ' grouped row of that note. Example: a 500 note paid by forms of 200 and 300 gives rows of
        ' 200 and 300 in the first case, and 500 on both rows in the second.
        StrSQL.AppendLine(String.Format("       {0},", If(relatorioCarteiraAgrupada, "ValorServicos", "VL_TOTAL")))
        StrSQL.AppendLine("       VL_TOTAL_LANCAMENTO,")
        StrSQL.AppendLine("       VL_PRODUTOS,")
        StrSQL.AppendLine("       ValorServicos,")
        StrSQL.AppendLine("       VL_ACRESCIMO,")
        StrSQL.AppendLine("       VL_ACRESCIMO_ITEM,")
        StrSQL.AppendLine("       VL_DESCONTO,")
        StrSQL.AppendLine("       VL_DESCONTO_ITEM,")
        StrSQL.AppendLine("       CD_NOME_PROMOCAO,")
        StrSQL.AppendLine("       DT_INICIO_PROMOCAO,")
        StrSQL.AppendLine("       DT_FIM_PROMOCAO,")
        ' Rows written by this query carry the origin literal 'NFV-S'.
        StrSQL.AppendLine("       'NFV-S',")
        StrSQL.AppendLine("       VL_FRETE,")
        StrSQL.AppendLine("       VL_OUTRAS,")
        StrSQL.AppendLine("       CD_CLASSIFICACAO,")
        StrSQL.AppendLine("       VL_IMPOSTO_RETIDO_SERVICOS,")
        StrSQL.AppendLine("       CD_OBRA,")
        ' The client code fills CD_ENTIDADE_PDV_FORMAS_PAGAMENTO_MULTIPLAS, the last insert
        ' column.
        StrSQL.AppendLine("       CD_CLIENTE")
        StrSQL.AppendLine("FROM")
        ' Several derived columns are never inserted, such as CD_GRUPO_ENTIDADE, CD_REGIAO,
        ' CD_ESTADO_ENTIDADE, CD_FRETE, CD_SERIE_NF, CD_TRANSPORTADOR, DT_COMPETENCIA and
        ' CD_VENDEDOR. They are exposed only so the filter fragments in the outer WHERE can refer
        ' to them.
        StrSQL.AppendLine("  (SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_EMPRESA,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_FILIAL,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_CLIENTE,")
        ' The installment's CD_CARTEIRA wins; when the payment form has no installments, the
        ' note's CD_CARTEIRA is used.
        StrSQL.AppendLine("          ISNULL(TBL_NOTAS_FATURAMENTO_PARCELAS.CD_CARTEIRA,TBL_NOTAS_FATURAMENTO.CD_CARTEIRA) AS CD_CARTEIRA,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_PAGAMENTO,")
        ' Sums installment values, falling back to the payment form's VL_VALOR when the LEFT JOIN
        ' finds no installment. Example: a payment form of 300 with installments of 100 and 200 in
        ' one CD_CARTEIRA gives one row of 300. If the installments sit in two carteiras, grouping
        ' by installment CD_CARTEIRA gives two rows, 100 and 200.
        StrSQL.AppendLine("          SUM(ISNULL(TBL_NOTAS_FATURAMENTO_PARCELAS.VL_PARCELA,TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.VL_VALOR)) AS ValorServicos,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_STATUS,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.DT_EMISSAO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_DESCONTO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_DESCONTO_ITENS AS VL_DESCONTO_ITEM,")
        ' This path carries no surcharge, promotion or service-municipality data, so those columns
        ' are fixed at 0 or NULL to keep the shape the outer select expects.
        StrSQL.AppendLine("          0 AS VL_ACRESCIMO,")
        StrSQL.AppendLine("          0 AS VL_ACRESCIMO_ITEM,")
        StrSQL.AppendLine("          TBL_ENTIDADES.CD_GRUPO AS CD_GRUPO_ENTIDADE,")
        StrSQL.AppendLine("          TBL_ENTIDADES.CD_CLASSIFICACAO AS CD_CLASSIFICACAO_ENTIDADE,")
        StrSQL.AppendLine("          TBL_ENTIDADES.CD_TIPO AS CD_TIPO_ENTIDADE,")
        StrSQL.AppendLine("          TBL_ENTIDADES.CD_REGIAO,")
        StrSQL.AppendLine("          TBL_ENTIDADES.CD_CIDADE,")
        StrSQL.AppendLine("          TBL_ENDERECO_CIDADES.CD_ESTADO AS CD_ESTADO_ENTIDADE,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_FRETE,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_PRODUTOS,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.VL_VALOR AS VL_SERVICOS,")
        ' The note's products plus services, e.g. 120 + 380 = 500, identical on every grouped row
        ' of the note.
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_PRODUTOS + TBL_NOTAS_FATURAMENTO.VL_SERVICOS AS VL_TOTAL_LANCAMENTO,")
        StrSQL.AppendLine("          0 AS CD_MUNICIPIO_SERVICO,")
        StrSQL.AppendLine("          0 AS CD_ESTADO_MUNICIPIO_SERVICO,")
        StrSQL.AppendLine("          0 AS CD_NOME_PROMOCAO,")
        StrSQL.AppendLine("          NULL AS DT_INICIO_PROMOCAO,")
        StrSQL.AppendLine("          NULL AS DT_FIM_PROMOCAO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_FRETE,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_OUTRAS,")
        StrSQL.AppendLine("          TBL_MATERIAIS.CD_CLASSIFICACAO,")
        StrSQL.AppendLine("          NULL AS CD_CONVENIO_LANCAMENTO,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_OBRA,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_SERIE_NF,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_TOTAL,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.VL_IMPOSTO_RETIDO_SERVICOS,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.CD_TRANSPORTADOR,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO.DT_COMPETENCIA,")
        StrSQL.AppendLine("          TBL_NOTAS_FATURAMENTO_SERVICOS.CD_VENDEDOR")
        StrSQL.AppendLine("   FROM TBL_NOTAS_FATURAMENTO")
        ' Inner join: a note without any payment form row is left out entirely.
        StrSQL.AppendLine("   JOIN TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_LANCAMENTO")
        ' The LEFT JOIN keeps payment forms that have no installments, which the ISNULL fallbacks
        ' above depend on.
        StrSQL.AppendLine("   LEFT JOIN TBL_NOTAS_FATURAMENTO_PARCELAS ON TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_PAGAMENTO = TBL_NOTAS_FATURAMENTO_PARCELAS.CD_PAGAMENTO")
        ' Service items are first reduced to one row per seller and material classification, so a
        ' note with several items yields one group per distinct pair of those values.
        StrSQL.AppendLine("   JOIN (SELECT S.CD_LANCAMENTO, S.CD_VENDEDOR, MIN(S.CD_SERVICO) AS CD_SERVICO FROM TBL_NOTAS_FATURAMENTO_SERVICOS S JOIN TBL_MATERIAIS M ON S.CD_SERVICO = M.CD_MATERIAL GROUP BY S.CD_LANCAMENTO, S.CD_VENDEDOR, M.CD_CLASSIFICACAO) AS TBL_NOTAS_FATURAMENTO_SERVICOS ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO")
        ' Each seller/classification group brings one representative material (the MIN
        ' CD_SERVICO), whose CD_CLASSIFICACAO becomes the row's classification. A note with two
        ' such groups repeats each payment form once per group, and each copy carries the payment
        ' form's full sum.
        StrSQL.AppendLine("   JOIN TBL_MATERIAIS ON TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO = TBL_MATERIAIS.CD_MATERIAL")
        ' Inner joins: a note whose client has no entity row, or whose entity has no city row, is
        ' dropped.
        StrSQL.AppendLine("   JOIN TBL_ENTIDADES ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
        StrSQL.AppendLine("   JOIN TBL_ENDERECO_CIDADES ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE")
        ' Every non-aggregated select column appears in this list, including VL_VALOR and both
        ' parts of VL_TOTAL_LANCAMENTO. Adding a column that varies per installment would split
        ' the installment sum into more rows.
        StrSQL.AppendLine("   GROUP BY TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_PAGAMENTO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_EMPRESA,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO_PARCELAS.CD_CARTEIRA,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_FILIAL,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_CLIENTE,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_CARTEIRA,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_STATUS,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.DT_EMISSAO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_PRODUTOS + TBL_NOTAS_FATURAMENTO.VL_SERVICOS,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_DESCONTO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_DESCONTO_ITENS,")
        StrSQL.AppendLine("            TBL_ENTIDADES.CD_GRUPO,")
        StrSQL.AppendLine("            TBL_ENTIDADES.CD_CLASSIFICACAO,")
        StrSQL.AppendLine("            TBL_ENTIDADES.CD_TIPO,")
        StrSQL.AppendLine("            TBL_ENTIDADES.CD_REGIAO,")
        StrSQL.AppendLine("            TBL_ENTIDADES.CD_CIDADE,")
        StrSQL.AppendLine("            TBL_ENDERECO_CIDADES.CD_ESTADO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_FRETE,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_PRODUTOS,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_SERVICOS,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_FRETE,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_OUTRAS,")
        StrSQL.AppendLine("            TBL_MATERIAIS.CD_CLASSIFICACAO,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_OBRA,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_SERIE_NF,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_TOTAL,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.VL_IMPOSTO_RETIDO_SERVICOS,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.CD_TRANSPORTADOR,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO.DT_COMPETENCIA,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO_SERVICOS.CD_VENDEDOR,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.VL_VALOR,")
        StrSQL.AppendLine("            TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_PAGAMENTO) AS CarteiraAgrupada")
        ' Both filters sit inside one pair of parentheses, separated only by a space. Together
        ' they must form one valid condition over the CarteiraAgrupada columns, so the second
        ' fragment has to supply its own connective when the first is not empty.
        StrSQL.AppendLine(String.Format("WHERE ({0} {1})", filtroServico, filtroCompetencia))
        Return StrSQL.ToString
    End Function

    ''' <summary>
    ''' Returns a SELECT with one row per service item and no WHERE clause, so it covers every note
    ''' unless a condition is appended to the returned text. Like the method above, it returns the
    ''' String as Object.
    ''' </summary>
    Private Function MontarPesquisaRelatorioFaturamentoFilial()
        ' Capacity only pre-sizes the buffer; longer text still grows it.
        Dim StrSQL As New StringBuilder(Capacity:=4208)
        ' The columns are unnamed literals and expressions, several 0s, and DT_SAIDA and
        ' NR_DOCUMENTO each twice, so the result is usable only by position. Inserting or removing
        ' a line shifts every later column.
        StrSQL.AppendLine("SELECT ")
        StrSQL.AppendLine(String.Format("{0}, ", Variaveis.Codigo_Usuario))
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ID,")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_CONVENIO AS CD_CONVENIO_LANCAMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_ENTIDADE_AUTORIZADA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_STATUS, ")
        StrSQL.AppendLine("TBL_STATUS.DS_STATUS,")
        StrSQL.AppendLine("TBL_MATERIAIS.CD_FORNECEDOR AS CD_FORNECEDOR_PRINCIPAL,  ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO,")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ITEM, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_EMPRESA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_FILIAL, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_VEICULO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO,")
        StrSQL.AppendLine("TBL_MATERIAIS_SUBGRUPO.DS_SUBGRUPO, ")
        StrSQL.AppendLine("TBL_MATERIAIS_GRUPO.DS_GRUPO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_CME, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_CLIENTE, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_VENDEDOR, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_TRANSPORTADOR, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_CARTEIRA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DS_SERVICO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DS_UNIDADE, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DS_CFOP, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DS_NATUREZA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DT_SAIDA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DT_SAIDA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.NR_QUANTIDADE, ")
        ' Multiplies the material's NR_INDICE by the item quantity, e.g. 2.5 × 4 = 10.
        StrSQL.AppendLine("TBL_MATERIAIS.NR_INDICE * TBL_NOTAS_FATURAMENTO_SERVICOS.NR_QUANTIDADE, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.NR_PLACA, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_UNITARIO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_TOTAL, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_CUSTO_OS, ")
        StrSQL.AppendLine("TBL_MATERIAIS.VL_CUSTO_REPOSICAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_COMISSAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.PR_COMISSAO, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_PIS, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_COFINS, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.NR_ORDEM_CARREGAMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DS_OBS, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DS_MOTIVO_CANCELAMENTO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.VL_FRETE_FOB, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.PR_DESCONTO_FINANCEIRO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_BASE_ISS, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.AL_ISS, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_ISS, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("0, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_RETENCOES, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_RATEADO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.VL_DESCONTO_ITEM, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_NOME_PROMOCAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DT_INICIO_PROMOCAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.DT_FIM_PROMOCAO, ")
        ' Rows from this query carry the origin literal 'NFS'.
        StrSQL.AppendLine("'NFS',")
        StrSQL.AppendLine("TBL_MATERIAIS.CD_CLASSIFICACAO, ")
        StrSQL.AppendLine("TBL_ENDERECO_CIDADES.CD_ESTADO AS CD_ESTADO_ENTIDADE, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO_SERVICOS.CD_OBRA, ")
        ' A missing VL_FCP_ST becomes 0.
        StrSQL.AppendLine("ISNULL(TBL_NOTAS_FATURAMENTO.VL_FCP_ST, 0), ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, ")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.NR_NUMERO_NFSE,")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.DT_HORA_LCTO,")
        StrSQL.AppendLine("TBL_NOTAS_FATURAMENTO.CD_SERIE_NF, ")
        StrSQL.AppendLine("TBL_ENTIDADES_CLIENTE.NR_CPFCNPJ,")
        StrSQL.AppendLine("TBL_ENTIDADES_CLIENTE.DS_ENTIDADE AS DS_CLIENTE,")
        StrSQL.AppendLine("TBL_FINANCEIRO_FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO,")
        StrSQL.AppendLine("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO,")
        StrSQL.AppendLine("TBL_USUARIOS.DS_USUARIO,")
        ' The correlated subquery returns at most one CD_CONTRATO for the note and its client, so
        ' it fits in the select list; it yields NULL when no contract is linked.
        StrSQL.AppendLine("(SELECT TOP 1 (CD_CONTRATO) FROM SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS")
        StrSQL.AppendLine("WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS.CD_LANCAMENTO")
        StrSQL.AppendLine("AND TBL_NOTAS_FATURAMENTO.CD_CLIENTE = SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS.CD_ENTIDADE")
        StrSQL.AppendLine("GROUP BY CD_CONTRATO) AS CD_CONTRATO, ")
        StrSQL.AppendLine("TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA")
        ' The NOLOCK hints read these tables without waiting on writers' locks.
        StrSQL.AppendLine("FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WITH (NOLOCK) ")
        StrSQL.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO WITH (NOLOCK) ")
        StrSQL.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO WITH (NOLOCK) ")
        StrSQL.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_SERVICOS WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO ")
        StrSQL.AppendLine("INNER JOIN TBL_MATERIAIS WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO = TBL_MATERIAIS.CD_MATERIAL ")
        StrSQL.AppendLine("INNER JOIN TBL_MATERIAIS_GRUPO WITH (NOLOCK) ")
        ' These ON clauses close the open joins from the innermost outward: subgroup to group,
        ' then that pair to TBL_MATERIAIS, then TBL_FINANCEIRO_FORMAS_PAGAMENTO to the note, then
        ' the series table to the note's CD_SERIE_NF. Reordering them attaches a condition to the
        ' wrong join, and because all are inner joins, an item lacking any match is dropped.
        StrSQL.AppendLine("INNER JOIN TBL_MATERIAIS_SUBGRUPO WITH (NOLOCK) ON TBL_MATERIAIS_GRUPO.CD_GRUPO = TBL_MATERIAIS_SUBGRUPO.CD_GRUPO ON TBL_MATERIAIS.CD_SUBGRUPO = TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO ON TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO ON TBL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SERIE = TBL_NOTAS_FATURAMENTO.CD_SERIE_NF ")
        StrSQL.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES WITH (NOLOCK) ")
        ' The client entity is inner-joined to its city, and that pair is LEFT JOINed to the note.
        ' A note whose client or client city is missing therefore stays, with NULL NR_CPFCNPJ,
        ' DS_CLIENTE and CD_ESTADO_ENTIDADE.
        StrSQL.AppendLine("INNER JOIN TBL_ENTIDADES AS TBL_ENTIDADES_CLIENTE WITH (NOLOCK) ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES_CLIENTE.CD_CIDADE ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES_CLIENTE.CD_ENTIDADE ")
        ' A status code with no TBL_STATUS row leaves DS_STATUS NULL instead of dropping the item.
        StrSQL.AppendLine("LEFT JOIN TBL_STATUS WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_STATUS = TBL_STATUS.CD_STATUS ")
        ' Receivables and their installments are LEFT JOINed. A note with no receivable keeps its
        ' rows with a NULL DT_VENCIMENTO, while one with three installments repeats each service
        ' item three times, once per due date.
        StrSQL.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER ON TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
        StrSQL.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO")
        ' These two joins are inner: items whose note's user or CD_CARTEIRA has no match in
        ' TBL_USUARIOS or TBL_FINANCEIRO_CARTEIRA are dropped.
        StrSQL.AppendLine("INNER JOIN TBL_USUARIOS ON TBL_USUARIOS.CD_CODUSUARIO = TBL_NOTAS_FATURAMENTO.CD_USUARIO")
        StrSQL.AppendLine("INNER JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_NOTAS_FATURAMENTO.CD_CARTEIRA")
        Return StrSQL.ToString
    End Function

End Class
