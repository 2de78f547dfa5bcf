' Builds the SQL text for the stock inventory report, one variant per valuation: final cost, final
' average cost, sale value, last purchase value and a kardex cost snapshot. Each variant reads the
' reference date from txt_DtInicial, reads txt_Lote to decide whether lot columns are added, and
' wraps the caller's filter in the WHERE clause. When a lot is typed, AdicionarSaldoLoteNaQuery
' supplies the lot balance column, which only works because the same variant also joins the LOTES
' alias. The Kardex variant also uses SomenteCodigos to turn the company and branch fields into IN
' lists.
Imports System.Text
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one row per material/branch/company with the stock balance and the cost from the
    ''' latest kardex cost entry of origin 1 or 2 dated on or before the reference date. Filtro must
    ''' be a non-empty condition that uses bare CD_MATERIAL, CD_FILIAL and CD_EMPRESA names.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioCustoFinal(ByVal Filtro As String) As String
        Dim text As New StringBuilder
        ' CDate throws if txt_DtInicial is not a valid date, so the field must be validated first.
        ' The text is formatted as yyyy-MM-dd so the SQL literal does not depend on the client
        ' culture.
        Dim dataFormatada = Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
        Dim possuiLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)

        ' The user code is written as a literal first column, so every returned row carries it.
        text.AppendLine($"SELECT {Variaveis.Codigo_Usuario},")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, SEL_MATERIAIS_ESTOQUE.CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA,")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_GRUPO, DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL,")
        text.AppendLine("       NR_CNPJ_FILIAL, NR_IE_FILIAL, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO, DS_COMPLEMENTO,")
        text.AppendLine("       DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL, NR_INSCRICAO_JUNTA_COMERCIAL,")
        text.AppendLine("       DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO, NR_ESTOQUE_DISPONIVEL, SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO,")
        ' Balance on the date: the kardex row with the highest CD_CONTADOR among those dated up to
        ' the reference day. ISNULL turns "no movement yet" into 0 instead of NULL.
        text.AppendLine("       ISNULL((SELECT TOP 1 NR_SALDO FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0 ORDER BY CD_CONTADOR DESC), 0),")
        ' Same latest-counter lookup on the cost kardex, limited to origins 1 and 2. A material
        ' with no such entry by the date gets cost 0.
        text.AppendLine("       ISNULL((SELECT TOP 1 VL_CUSTO_FINAL FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        text.AppendLine("               WHERE (CD_ORIGEM = 1 OR CD_ORIGEM = 2)")
        text.AppendLine("                 AND CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0 ORDER BY CD_CONTADOR DESC), 0),")

        ' Both branches produce three trailing columns in the same order (SALDO_LOTE, CD_LOTE,
        ' DS_LOTE), so the column layout does not depend on whether a lot was typed.
        If possuiLote Then
            text.Append(AdicionarSaldoLoteNaQuery())
            text.AppendLine("	    CD_LOTE,")
            text.AppendLine("	    DS_LOTE")
        Else
            ' Without a lot the LOTES alias is not joined, so constants stand in for the lot
            ' columns.
            text.AppendLine("0 AS SALDO_LOTE,")
            text.AppendLine("NULL AS CD_LOTE,")
            text.AppendLine("NULL AS DS_LOTE")
        End If

        text.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")
        ' The join matches on CD_MATERIAL only, so a material with several lots yields one output
        ' row per lot. The join must be present whenever AdicionarSaldoLoteNaQuery is used,
        ' because its subquery references LOTES.CD_LOTE.
        If possuiLote Then
            text.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If
        ' Bare key names are qualified to avoid ambiguity with joined tables. Replace rewrites
        ' every occurrence, so a filter that is already qualified, or a longer name containing
        ' CD_MATERIAL, would be altered too. Example: "CD_FILIAL = 2" becomes
        ' "SEL_MATERIAIS_ESTOQUE.CD_FILIAL = 2".
        text.AppendLine($"WHERE ({Filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")})")

        Return text.ToString()
    End Function

    ''' <summary>
    ''' Same as the final-cost variant, except that the cost column is VL_CUSTO_FINAL_MEDIO and the
    ''' cost lookup has no origin filter.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioCustoMedioFinal(ByVal Filtro As String) As String
        Dim text As New StringBuilder
        Dim dataFormatada = Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
        Dim possuiLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)

        text.AppendLine($"SELECT {Variaveis.Codigo_Usuario},")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, SEL_MATERIAIS_ESTOQUE.CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA,")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_GRUPO, DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL,")
        text.AppendLine("       NR_CNPJ_FILIAL, NR_IE_FILIAL, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO, DS_COMPLEMENTO,")
        text.AppendLine("       DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL, NR_INSCRICAO_JUNTA_COMERCIAL,")
        text.AppendLine("       DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO, NR_ESTOQUE_DISPONIVEL, SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO,")
        text.AppendLine("       ISNULL((SELECT TOP 1 NR_SALDO FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0 ORDER BY CD_CONTADOR DESC), 0),")
        ' With no CD_ORIGEM condition, the latest cost entry of any origin dated up to the
        ' reference day is used.
        text.AppendLine("       ISNULL((SELECT TOP 1 VL_CUSTO_FINAL_MEDIO FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0 ORDER BY CD_CONTADOR DESC), 0),")

        If possuiLote Then
            text.Append(AdicionarSaldoLoteNaQuery())
            text.AppendLine("	    CD_LOTE,")
            text.AppendLine("	    DS_LOTE")
        Else
            text.AppendLine("0 AS SALDO_LOTE,")
            text.AppendLine("NULL AS CD_LOTE,")
            text.AppendLine("NULL AS DS_LOTE")
        End If

        text.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")
        If possuiLote Then
            text.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If
        text.AppendLine($"WHERE ({Filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")})")

        Return text.ToString()
    End Function

    ''' <summary>
    ''' Same layout as the cost variants, but the value column is the sale value.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioValorVenda(ByVal Filtro As String) As String

        Dim text As New StringBuilder
        Dim dataFormatada = Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")
        Dim possuiLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)

        text.AppendLine($"SELECT {Variaveis.Codigo_Usuario},")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, SEL_MATERIAIS_ESTOQUE.CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA,")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_GRUPO, DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA,")
        text.AppendLine("       DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO,")
        text.AppendLine("       DS_COMPLEMENTO, DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL,")
        text.AppendLine("       NR_INSCRICAO_JUNTA_COMERCIAL, DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO,")
        text.AppendLine("       NR_ESTOQUE_DISPONIVEL, SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO,")
        text.AppendLine("       ISNULL((SELECT TOP 1 NR_SALDO")
        text.AppendLine("               FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0")
        text.AppendLine("               ORDER BY CD_CONTADOR DESC), 0),")
        ' The selected value comes from the outer row, not from the kardex table. The subquery
        ' therefore only decides between the material's current VL_VENDA, when any cost entry
        ' exists by the date, and 0 when none does.
        text.AppendLine("       ISNULL((SELECT TOP 1 SEL_MATERIAIS_ESTOQUE.VL_VENDA")
        text.AppendLine("               FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine($"                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '{dataFormatada}', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0")
        text.AppendLine("               ORDER BY CD_CONTADOR DESC), 0),")

        If possuiLote Then
            text.Append(AdicionarSaldoLoteNaQuery())
            text.AppendLine("	    CD_LOTE,")
            text.AppendLine("	    DS_LOTE")
        Else
            text.AppendLine("0 AS SALDO_LOTE,")
            text.AppendLine("NULL AS CD_LOTE,")
            text.AppendLine("NULL AS DS_LOTE")
        End If

        text.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")

        If possuiLote Then
            text.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If

        text.AppendLine($"WHERE ({Filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")})")

        Return text.ToString()
    End Function

    ''' <summary>
    ''' Same layout, but the value column is the unit value of the latest origin-1 cost entry up to
    ''' the reference date.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioValorUltimaCompra(ByVal filtro As String) As String

        Dim text As New StringBuilder
        Dim possuiLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)

        ' Plain concatenation gives the same text as the interpolated form used by the other
        ' variants.
        text.AppendLine("SELECT " & Variaveis.Codigo_Usuario & ",")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, SEL_MATERIAIS_ESTOQUE.CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA,")
        text.AppendLine("       SEL_MATERIAIS_ESTOQUE.CD_GRUPO, DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA,")
        text.AppendLine("       DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO,")
        text.AppendLine("       DS_COMPLEMENTO, DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL,")
        text.AppendLine("       NR_INSCRICAO_JUNTA_COMERCIAL, DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO,")
        text.AppendLine("       NR_ESTOQUE_DISPONIVEL, SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO,")
        text.AppendLine("       ISNULL((SELECT TOP 1 NR_SALDO")
        text.AppendLine("               FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE")
        text.AppendLine("               WHERE CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine("                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0")
        text.AppendLine("               ORDER BY CD_CONTADOR DESC), 0),")
        ' Only origin 1 entries count here, unlike the final-cost variant, which also accepts
        ' origin 2.
        text.AppendLine("       ISNULL((SELECT TOP 1 VL_UNITARIO")
        text.AppendLine("               FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO")
        text.AppendLine("               WHERE CD_ORIGEM = 1")
        text.AppendLine("                 AND CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        text.AppendLine("                 AND CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        text.AppendLine("                 AND CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        text.AppendLine("                 AND DT_LANCAMENTO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)")
        text.AppendLine("                 AND CD_CONTADOR > 0")
        text.AppendLine("               ORDER BY CD_CONTADOR DESC), 0),")

        If possuiLote Then
            text.Append(AdicionarSaldoLoteNaQuery())
            text.AppendLine("	    CD_LOTE,")
            text.AppendLine("	    DS_LOTE")
        Else
            text.AppendLine("0 AS SALDO_LOTE,")
            text.AppendLine("NULL AS CD_LOTE,")
            text.AppendLine("NULL AS DS_LOTE")
        End If

        text.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")

        If possuiLote Then
            text.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If

        text.AppendLine($"WHERE ({filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")})")

        Return text.ToString
    End Function

    ''' <summary>
    ''' Takes VL_CUSTO_MEDIO from the single kardex cost row with the highest counter per
    ''' material/branch/company dated through the end of the reference day. Rows are ordered by
    ''' material.
    ''' </summary>
    Private Function RetornarSqlPesquisaInventarioKardex(ByVal filtro As String) As String
        Dim text As New StringBuilder
        Dim possuiLote As Boolean = Not String.IsNullOrWhiteSpace(txt_Lote.Text)

        text.AppendLine($"SELECT {Variaveis.Codigo_Usuario}, SEL_MATERIAIS_ESTOQUE.CD_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_MATERIAL, SEL_MATERIAIS_ESTOQUE.CD_FILIAL, SEL_MATERIAIS_ESTOQUE.CD_MARCA, DS_MARCA, SEL_MATERIAIS_ESTOQUE.DS_MATERIAL, DS_UNIDADE, DS_EMPRESA, SEL_MATERIAIS_ESTOQUE.CD_GRUPO, ")
        text.AppendLine("       DS_GRUPO, SEL_MATERIAIS_ESTOQUE.CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, ")
        text.AppendLine("	   CD_IDENTIFICACAO, NR_INDICE, DS_ENDERECO, DS_COMPLEMENTO, DS_CIDADE, NR_CEP, DS_BAIRRO, DS_UF, NR_INSCMUNICIPAL, ")
        text.AppendLine("	   NR_INSCRICAO_JUNTA_COMERCIAL, DT_REGISTRO_JUNTA_COMERCIAL, NR_NUMERO, NR_ESTOQUE_DISPONIVEL,  SEL_MATERIAIS_ESTOQUE.VL_CUSTO_MEDIO,")

        text.AppendLine("	    ISNULL((SELECT TOP 1 NR_SALDO              ")
        text.AppendLine("		        FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE   ")
        text.AppendLine("				WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) AND  ")
        ' This variant compares DT_HORA_LCTO against 23:59:59 of the reference day (style 120), so
        ' movements at any time that day are included. The other variants compare DT_LANCAMENTO
        ' against the date alone.
        text.AppendLine($"				      (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) AND (DT_HORA_LCTO <= CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")} 23:59:59', 120)) AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC),0),")

        ' This column comes from the joined kardex cost row, not from a correlated subquery like
        ' the other variants.
        text.AppendLine("	    TBL_MATERIAIS_KARDEX_CUSTO.VL_CUSTO_MEDIO,")

        If possuiLote Then
            text.Append(AdicionarSaldoLoteNaQuery())
            text.AppendLine("	    CD_LOTE,")
            text.AppendLine("	    DS_LOTE")
        Else
            text.AppendLine("0 AS SALDO_LOTE,")
            text.AppendLine("NULL AS CD_LOTE,")
            text.AppendLine("NULL AS DS_LOTE")
        End If

        text.AppendLine("FROM DBO.SEL_MATERIAIS_ESTOQUE")
        ' Joins every cost row of the material. The INNER JOIN below keeps only the one whose
        ' counter equals the per-group maximum, so materials without a qualifying cost entry drop
        ' out entirely.
        text.AppendLine("LEFT JOIN TBL_MATERIAIS_KARDEX_CUSTO on TBL_MATERIAIS_KARDEX_CUSTO.CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA AND")
        text.AppendLine("                                        TBL_MATERIAIS_KARDEX_CUSTO.CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL and")
        text.AppendLine("										TBL_MATERIAIS_KARDEX_CUSTO.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        ' Finds the highest CD_CONTADOR per material/branch/company up to the end of the reference
        ' day.
        text.AppendLine("INNER JOIN (SELECT MAX(CD_CONTADOR) as CD_CONTADOR, ")
        text.AppendLine("                   CD_MATERIAL,")
        text.AppendLine("                   CD_FILIAL,")
        text.AppendLine("                   CD_EMPRESA")
        text.AppendLine("            FROM TBL_MATERIAIS_KARDEX_CUSTO")
        ' The company and branch fields are reduced to comma-separated codes. If either field
        ' holds no digits, the result is "IN()", so both must contain at least one code.
        text.AppendLine($"            WHERE (CD_EMPRESA in({SomenteCodigos(ed_Empresa.Text)})) AND (CD_FILIAL in({SomenteCodigos(ed_Filial.Text)})) AND")
        text.AppendLine($"                  (DT_LANCAMENTO <= CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")} 23:59:59', 120)) AND (CD_CONTADOR > 0)")
        text.AppendLine("	        GROUP BY CD_MATERIAL , CD_FILIAL,CD_EMPRESA ) as KARDEX_CUSTO ON KARDEX_CUSTO.CD_CONTADOR = TBL_MATERIAIS_KARDEX_CUSTO.CD_CONTADOR AND")
        text.AppendLine("			                                                 KARDEX_CUSTO.CD_MATERIAL = TBL_MATERIAIS_KARDEX_CUSTO.CD_MATERIAL AND")
        text.AppendLine("			                                                 KARDEX_CUSTO.CD_FILIAL = TBL_MATERIAIS_KARDEX_CUSTO.CD_FILIAL AND")
        text.AppendLine("			                                                 KARDEX_CUSTO.CD_EMPRESA = TBL_MATERIAIS_KARDEX_CUSTO.CD_EMPRESA")

        ' Joined after the cost joins, but still needed for the LOTES.CD_LOTE reference in the lot
        ' balance subquery.
        If possuiLote Then
            text.AppendLine("LEFT JOIN SEL_MATERIAIS_ESTOQUE_LOTES AS LOTES ON LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        End If

        text.AppendLine($"WHERE ({filtro.Replace("CD_MATERIAL", "SEL_MATERIAIS_ESTOQUE.CD_MATERIAL").Replace("CD_FILIAL", "SEL_MATERIAIS_ESTOQUE.CD_FILIAL").Replace("CD_EMPRESA", "SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")})")
        ' Ordering by material keeps each material's lot rows together.
        text.AppendLine("order by SEL_MATERIAIS_ESTOQUE.CD_MATERIAL asc")

        Return text.ToString
    End Function

    ''' <summary>
    ''' Reduces free text to a code list for an SQL IN clause.
    ''' </summary>
    Private Function SomenteCodigos(ByVal texto As String) As String
        ' Keeps only digits, ';' and ',', then turns ';' into ','. Example: "01 - Matriz; 3 -
        ' Loja" becomes "01;3" and then "01,3". Separators are kept exactly as typed, so a leading
        ' or doubled separator passes through.
        Return New String(texto.Where(Function(ch) Char.IsDigit(ch) OrElse ch = ";"c OrElse ch = ","c).ToArray()).Replace(";", ",")
    End Function

    ''' <summary>
    ''' Returns a select-list fragment, correlated to the outer SEL_MATERIAIS_ESTOQUE row and the
    ''' LOTES alias, that ends in "AS SALDO_LOTE,". Callers append CD_LOTE and DS_LOTE right after
    ''' it.
    ''' </summary>
    Private Function AdicionarSaldoLoteNaQuery() As String
        Dim sb As New StringBuilder

        ' ISNULL returns 0 when the lot has no qualifying row.
        sb.AppendLine("ISNULL(")
        sb.AppendLine("    (SELECT TOP 1 TBL_MATERIAIS_ESTOQUE_LOTES.NR_ESTOQUE")
        sb.AppendLine("     FROM DBO.TBL_MATERIAIS_ESTOQUE_LOTES")
        sb.AppendLine("     LEFT JOIN TBL_LOTES ")
        sb.AppendLine("       ON TBL_LOTES.CD_LOTE = TBL_MATERIAIS_ESTOQUE_LOTES.CD_LOTE")
        ' Although this is a LEFT JOIN, the date condition in the WHERE clause discards rows with
        ' no kardex match. A lot with no kardex entry up to the date therefore yields 0.
        sb.AppendLine("     LEFT JOIN TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES AS KARDEX_LOTE ON KARDEX_LOTE.CD_LOTE = TBL_MATERIAIS_ESTOQUE_LOTES.CD_LOTE ")
        sb.AppendLine("       AND KARDEX_LOTE.CD_MATERIAL = TBL_MATERIAIS_ESTOQUE_LOTES.CD_MATERIAL")
        sb.AppendLine("       AND KARDEX_LOTE.CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        sb.AppendLine("       AND KARDEX_LOTE.CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        sb.AppendLine("     WHERE TBL_MATERIAIS_ESTOQUE_LOTES.CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL")
        ' Ties the lookup to the lot of the current joined LOTES row, so each per-lot output row
        ' gets its own balance.
        sb.AppendLine("       AND TBL_MATERIAIS_ESTOQUE_LOTES.CD_LOTE = LOTES.CD_LOTE")
        sb.AppendLine("       AND TBL_LOTES.CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA")
        sb.AppendLine("       AND TBL_LOTES.CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL")
        ' Includes the whole reference day by appending 23:59:59, matching the Kardex variant
        ' rather than the date-only comparisons.
        sb.AppendLine($"      AND KARDEX_LOTE.DT_LANCAMENTO <= CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")} 23:59:59', 120)")
        ' The value is NR_ESTOQUE from the lot stock table. The kardex entries only filter by date
        ' and choose the row, taking the most recent launch first.
        sb.AppendLine("     ORDER BY KARDEX_LOTE.DT_LANCAMENTO DESC), 0) AS SALDO_LOTE,")

        Return sb.ToString()
    End Function

End Class
