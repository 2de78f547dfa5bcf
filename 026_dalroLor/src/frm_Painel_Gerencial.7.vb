' Builds the SQL behind the management dashboard's billing and purchase panels, loads purchase
' results into grid rows and chart axis lists, and lays out the charts. The shared fields
' Linha_Grid, Eixo_X and Eixo_Y link the steps. Carregar_Dados_Compras_Temporario fills them from
' the query that Monta_Sql_Compras returns. Definir_Propriedades_Graficas then reads them to plot
' points, and Popular_Colunas writes grid rows. Criar_Area_Grafico must run before
' Definir_Propriedades_Graficas, because the latter works on the chart and chartArea fields it
' creates. Adicionar_Graficos_Ao_GroupBox and Adicionar_Tab_Ao_Principal attach the results to the
' groupBox and tab_Principal controls.
Imports ADODB
Imports System.Text

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    'INSTANCIANDO GRÁFICOS

    'INSTANCIANDO LISTAS


    'STRING DE CONCATENAÇÃO

    Private Property ListaDados As Object


    ''' <summary>
    ''' Returns a one-row totals query for one user. The literal 'TOTAL' fills the first column as a
    ''' label. COALESCE makes null quantities and values count as 0, but if the user has no rows at
    ''' all, SQL's SUM still returns NULL for each column.
    ''' </summary>
    Public Function RetornarValoresLinhaTotal(codigoUsuario As Integer) As String
        Dim query As New StringBuilder()

        query.AppendLine("SELECT 'TOTAL' AS TOTAL, ")
        query.AppendLine("       SUM(COALESCE(NR_QUANTIDADE,0)) AS QUANTIDADE, ")
        query.AppendLine("       SUM(COALESCE(VL_TOTAL_FATURAMENTO,0)) AS VL_TOTAL_FATURADO, ")
        query.AppendLine("       SUM(COALESCE(VL_TOTAL_DEVOLUCAO,0)) AS VL_TOTAL_DEVOLUCAO ")
        query.AppendLine("FROM SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO ")
        query.AppendLine(String.Format("WHERE CD_USUARIO = {0}", codigoUsuario))

        Return query.ToString()
    End Function

    ''' <summary>
    ''' Returns True when CD_TIPO_PAGAMENTO for the given payment form is above zero, and False for
    ''' zero or negative. Cd_Forma_Pgto is placed into the condition unquoted, so it must be numeric
    ''' text. CInt raises an exception if the lookup returns text that is not a number.
    ''' </summary>
    Private Function X_FormaPgto_APrazo(ByVal Cd_Forma_Pgto As String) As Boolean
        Dim Tipo_Pagamento As Integer
        Dim Aprazo As Boolean

        Tipo_Pagamento = CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                                         "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pgto, "", ""))
        If Tipo_Pagamento > 0 Then
            Aprazo = True
        Else
            Aprazo = False
        End If

        Return Aprazo
    End Function

    ''' <summary>
    ''' Matches Ds_Descricao against DS_ABA_FATURAMENTO joined to each group-box constant and
    ''' returns the matching query, or an empty string when none match. Each test is a separate If,
    ''' so a later match overwrites an earlier one. Every query, except the vendor ranking, reads
    ''' only the current user's rows of the temporary table.
    ''' </summary>
    Private Function Monta_Sql_Faturamento(ByRef Ds_Descricao As String) As String
        Dim Sql As String = String.Empty

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_CLIENTE Then
            ' HAVING keeps a customer only if its summed billing or its summed returns is above
            ' zero. This is the only query here with that filter.
            Sql = "SELECT TOP 10 CD_ENTIDADE, DS_ENTIDADE, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_ENTIDADE, DS_ENTIDADE " &
                  "HAVING (SUM(VL_TOTAL_FATURAMENTO) > 0 OR SUM(VL_TOTAL_DEVOLUCAO) > 0) " &
                  "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_PRODUTO Then
            ' Unlike the customer query, this one also returns QUANTIDADE and has no HAVING, so
            ' products whose totals are zero can still reach the top 10.
            Sql = "SELECT TOP 10 CD_MATERIAL, DS_MATERIAL, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO, " &
                  "SUM(NR_QUANTIDADE) AS QUANTIDADE " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_MATERIAL, DS_MATERIAL " &
                  "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_PRAZOAVISTA Then
            ' Has no TOP, so every payment-type group is returned.
            Sql = "SELECT CD_TIPO_PGTO, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                   "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                   "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                   "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                   "GROUP BY CD_TIPO_PGTO " &
                   "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_FORMAPGTO Then
            Sql = "SELECT TOP 10 CD_FORMA_PGTO, DS_FORMA_PAGAMENTO, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_FORMA_PGTO, DS_FORMA_PAGAMENTO " &
                  "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_ESTADO Then
            ' States are limited to the top 5, while the other rankings keep 10.
            Sql = "SELECT TOP 5 CD_UF, DS_UF, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_UF, DS_UF " &
                  "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_CIDADES Then
            ' DS_UF is grouped and selected as well, so the state shows next to each city, giving
            ' this result one more column than the other rankings.
            Sql = "SELECT TOP 10 CD_CIDADE, DS_CIDADE, DS_UF, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_CIDADE, DS_CIDADE, DS_UF " &
                  "ORDER BY VL_TOTAL_FATURADO DESC"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_PERIODO Then
            ' Sorted by year and then month instead of by value, so the chart's x axis runs in
            ' time order.
            Sql = "SELECT MONTH(DT_EMISSAO) AS MES, YEAR(DT_EMISSAO) AS ANO, SUM(VL_TOTAL_FATURAMENTO) AS VL_TOTAL_FATURADO, " &
                  "SUM(VL_TOTAL_DEVOLUCAO) AS VL_TOTAL_DEVOLUCAO " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " GROUP BY MONTH(DT_EMISSAO), YEAR(DT_EMISSAO) " &
                  "ORDER BY YEAR(DT_EMISSAO), MONTH(DT_EMISSAO)"
        End If

        If Ds_Descricao = DS_ABA_FATURAMENTO & DS_GB_VENDEDORES Then
            ' The vendor ranking reads the invoice tables directly rather than the temporary
            ' table, limited to 10 rows.
            Sql = RetornarQueryRankingVendedores(True)
        End If

        Return Sql
    End Function

    ''' <summary>
    ''' Adapts the shared Filtro for a join in which CD_LANCAMENTO appears in both the header and
    ''' item tables. Each Replace is case-sensitive and changes every occurrence. For example,
    ''' "CD_FILIAL = 1 AND CD_VENDEDOR = 5" becomes "CABECALHO.CD_FILIAL = 1 AND ITEM.CD_VENDEDOR =
    ''' 5".
    ''' </summary>
    Public Function RetornarQueryRankingVendedores(Optional isTop10 As Boolean = False) As String
        Dim strFiltro As String

        strFiltro = Filtro
        strFiltro = strFiltro.Replace("CD_LANCAMENTO", "CABECALHO.CD_LANCAMENTO")
        ' Only removes the clause when it is followed by exactly " AND ". If it is the last
        ' condition in the filter, it stays.
        strFiltro = strFiltro.Replace("(X_EXIBIR_REL_FATURAMENTO = 1) AND ", String.Empty)
        strFiltro = strFiltro.Replace("CD_FILIAL", "CABECALHO.CD_FILIAL")
        strFiltro = strFiltro.Replace("CD_VENDEDOR", "ITEM.CD_VENDEDOR")

        Dim query As New StringBuilder()

        query.AppendLine("SELECT")
        If isTop10 Then
            query.AppendLine("  TOP 10")
        End If
        ' The first three columns are the literal values of Variaveis.Codigo_Empresa,
        ' Codigo_Filial and Codigo_Usuario, repeated on every row and left unnamed.
        query.AppendLine(String.Format(" {0},", Variaveis.Codigo_Empresa))
        query.AppendLine(String.Format(" {0},", Variaveis.Codigo_Filial))
        query.AppendLine(String.Format(" {0},", Variaveis.Codigo_Usuario))
        query.AppendLine("  ITEM.CD_VENDEDOR,")
        query.AppendLine("  ENTIDADE.DS_ENTIDADE,")
        ' Counts item rows, not distinct invoices. An invoice with three items for the same vendor
        ' adds 3.
        query.AppendLine("	COUNT(ITEM.CD_LANCAMENTO) AS QTD_VENDA,")
        query.AppendLine("	SUM(ITEM.VL_TOTAL) AS VL_TOTAL")
        query.AppendLine("FROM")
        query.AppendLine("TBL_NOTAS_FATURAMENTO AS CABECALHO")
        query.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS AS ITEM ON CABECALHO.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
        query.AppendLine("INNER JOIN TBL_ENTIDADES AS ENTIDADE ON ITEM.CD_VENDEDOR = ENTIDADE.CD_ENTIDADE")
        ' No MATERIAIS column is selected, but the inner join drops any item with no matching
        ' material row from both the count and the sum.
        query.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAIS ON ITEM.CD_MATERIAL = MATERIAIS.CD_MATERIAL")
        query.AppendLine(String.Format("WHERE {0}", strFiltro))
        query.AppendLine("GROUP BY ITEM.CD_VENDEDOR, ENTIDADE.DS_ENTIDADE")
        ' Orders by the VL_TOTAL alias, so with TOP 10 the ten highest-selling vendors are kept.
        query.AppendLine("ORDER BY VL_TOTAL DESC")

        Return query.ToString()
    End Function

    ''' <summary>
    ''' Rebuilds the shared lists for one purchase box. It runs the matching query, turns each
    ''' record into grid rows and axis points, and then appends a "DEMAIS" entry holding the total
    ''' of everything outside the ranked rows. Ds_Box is the bare box constant; the DS_ABA_COMPRAS
    ''' prefix is added here.
    ''' </summary>
    Private Sub Carregar_Dados_Compras_Temporario(ByRef Ds_Box As String)

        Dim Sql As String
        Dim Dt_Row As String()
        Dim Vl_Total_Demais As String

        Dim Nm_Coluna_Temp As String = String.Empty
        Dim Cd_Entidade_Not_In As String = String.Empty

        Funcoes.Atualizar_Menu_Status("Agrupando dados de " & Ds_Box)

        Dim Rst As New ADODB.Recordset

        Try
            Sql = String.Empty

            ' New lists on every call discard the previous box's data before
            ' Definir_Propriedades_Graficas reads them.
            Linha_Grid = New List(Of String())
            Eixo_X = New List(Of String())
            Eixo_Y = New List(Of Double())

            With Rst

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO report the real RecordCount, which the check
                ' below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = Monta_Sql_Compras(DS_ABA_COMPRAS & Ds_Box)
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then

                    While Not .EOF

                        If Ds_Box = DS_GB_FORNECEDOR_MAIS_COMPRAS Then

                            ' Grid row layout: code, name, then the value as "R$ " plus Format
                            ' "standard" (thousands separators and two decimals in the current
                            ' culture).
                            Dt_Row = {.Fields("CD_FORNECEDOR").Value, .Fields("DS_ENTIDADE").Value, "R$ " & Format(.Fields("VL_TOTAL_COMPRA").Value, "standard")}
                            Linha_Grid.Add(Dt_Row)

                            ' Long names are cut to 18 characters, and the code is appended to
                            ' keep labels distinct. For example, name "ABCDEFGHIJKLMNOPQRSTUV"
                            ' with code 42 becomes "ABCDEFGHIJKLMNOPQR-42".
                            If Trim(.Fields("DS_ENTIDADE").Value).Length > 18 Then
                                Eixo_X.Add({Trim(.Fields("DS_ENTIDADE").Value).Substring(0, 18) & "-" & Trim(.Fields("CD_FORNECEDOR").Value)})
                            Else
                                Eixo_X.Add({.Fields("DS_ENTIDADE").Value & "-" & Trim(.Fields("CD_FORNECEDOR").Value)})
                            End If

                            ' The two-decimal formatted text is converted back to Double when
                            ' stored in Eixo_Y, so the plotted value is rounded to cents.
                            Eixo_Y.Add({Format(.Fields("VL_TOTAL_COMPRA").Value, "standard")})

                            ' Builds a comma-separated list of the ranked codes, such as "12, 7,
                            ' 30", for the NOT IN filter used after the loop.
                            If Trim(Cd_Entidade_Not_In) <> "" Then
                                Cd_Entidade_Not_In = Cd_Entidade_Not_In & ", "
                            End If
                            Cd_Entidade_Not_In = Cd_Entidade_Not_In & .Fields("CD_FORNECEDOR").Value
                            ' Records which column the codes belong to. The period box never sets
                            ' it, so it gets no "DEMAIS" entry.
                            Nm_Coluna_Temp = "CD_FORNECEDOR"

                        End If

                        If Ds_Box = DS_GB_PRODUTOS_MAIS_COMPRAS Then

                            Dt_Row = {.Fields("CD_MATERIAL").Value, .Fields("DS_MATERIAL").Value, "R$ " & Format(.Fields("VL_TOTAL_COMPRA").Value, "standard")}
                            Linha_Grid.Add(Dt_Row)

                            If Trim(.Fields("DS_MATERIAL").Value).Length > 18 Then
                                Eixo_X.Add({Trim(.Fields("DS_MATERIAL").Value).Substring(0, 18) & "-" & Trim(.Fields("CD_MATERIAL").Value)})
                            Else
                                Eixo_X.Add({.Fields("DS_MATERIAL").Value & "-" & Trim(.Fields("CD_MATERIAL").Value)})
                            End If

                            Eixo_Y.Add({Format(.Fields("VL_TOTAL_COMPRA").Value, "standard")})

                            If Trim(Cd_Entidade_Not_In) <> "" Then
                                Cd_Entidade_Not_In = Cd_Entidade_Not_In & ", "
                            End If
                            Cd_Entidade_Not_In = Cd_Entidade_Not_In & .Fields("CD_MATERIAL").Value
                            Nm_Coluna_Temp = "CD_MATERIAL"

                        End If

                        ' Period rows feed only the chart, not the grid. Format "0#" pads the
                        ' month, so month 3 becomes "03", followed by "/" and the year.
                        If Ds_Box = DS_GB_COMPRAS_PERIODO Then
                            Eixo_X.Add({Format(.Fields("MES").Value, "0#") & "/" & .Fields("ANO").Value})
                            Eixo_Y.Add({Format(.Fields("VL_TOTAL_COMPRA").Value, "standard")})
                        End If

                        .MoveNext()

                    End While

                End If

                ' The recordset is closed before the extra sum runs.
                .Close()
                Rst = Nothing

                ' When no ranked rows came back, Nm_Coluna_Temp is still empty, so an empty NOT IN
                ' list is never built.
                If Not Trim(Nm_Coluna_Temp) = "" Then

                    ' Sums VL_COMPRA over this user's rows whose codes are not in the ranked list.
                    ' If the total is 1000 and the ten ranked rows add up to 800, this returns
                    ' 200.
                    Vl_Total_Demais = Funcoes.Sum_Campo_Tabela("VL_COMPRA", "SEL_TMP_PAINEL_GERENCIAL_COMPRAS",
                                                               "CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                                                               "AND " & Nm_Coluna_Temp & " NOT IN(" & Cd_Entidade_Not_In & ")")

                    If CDbl(Vl_Total_Demais) > 0 Then

                        ' The catch-all row uses code 0 and the label "DEMAIS" plus the
                        ' upper-cased box name.
                        Dt_Row = {0, "DEMAIS " & Ds_Box.ToUpper, "R$ " & Format(Vl_Total_Demais, "standard")}

                        ' For DS_GB_CIDADES, the row gets an empty third cell so it matches the
                        ' four-column shape of city, name, state, value.
                        If Ds_Box = DS_GB_CIDADES Then
                            Dt_Row = {"0", "DEMAIS " & Ds_Box.ToUpper, "", "R$ " & Format(Vl_Total_Demais, "standard")}
                        End If

                        Linha_Grid.Add(Dt_Row)
                        Eixo_X.Add({"DEMAIS " & Ds_Box.ToUpper})
                        Eixo_Y.Add({Format(Vl_Total_Demais, "standard")})

                    End If

                End If

            End With

        Catch ex As Exception
            ' On failure, the recordset is closed and the error is reported with this method's
            ' name. The lists keep whatever was added before the exception.
            Fechar_Recordset(Rst)
            Rst = Nothing
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Uses the same pattern as Monta_Sql_Faturamento for the purchase temporary table and returns
    ''' an empty string when no box matches.
    ''' </summary>
    Private Function Monta_Sql_Compras(ByRef Ds_Descricao As String) As String
        Dim Sql As String = String.Empty

        If Ds_Descricao = DS_ABA_COMPRAS & DS_GB_FORNECEDOR_MAIS_COMPRAS Then
            Sql = "SELECT TOP 10 CD_FORNECEDOR, DS_ENTIDADE, SUM(VL_COMPRA) AS VL_TOTAL_COMPRA " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_COMPRAS " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_FORNECEDOR, DS_ENTIDADE " &
                  "ORDER BY VL_TOTAL_COMPRA DESC"
        End If

        If Ds_Descricao = DS_ABA_COMPRAS & DS_GB_PRODUTOS_MAIS_COMPRAS Then
            Sql = "SELECT TOP 10 CD_MATERIAL, DS_MATERIAL, SUM(VL_COMPRA) AS VL_TOTAL_COMPRA " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_COMPRAS " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY CD_MATERIAL, DS_MATERIAL " &
                  "ORDER BY VL_TOTAL_COMPRA DESC"
        End If


        If Ds_Descricao = DS_ABA_COMPRAS & DS_GB_COMPRAS_PERIODO Then
            ' Ordered by year and then month, so the x axis runs in time order.
            Sql = "SELECT MONTH(DT_COMPETENCIA) AS MES, YEAR(DT_COMPETENCIA) AS ANO, SUM(VL_COMPRA) AS VL_TOTAL_COMPRA " &
                  "FROM DBO.SEL_TMP_PAINEL_GERENCIAL_COMPRAS " &
                  "WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " " &
                  "GROUP BY MONTH(DT_COMPETENCIA), YEAR(DT_COMPETENCIA) " &
                  "ORDER BY YEAR(DT_COMPETENCIA), MONTH(DT_COMPETENCIA)"
        End If

        Return Sql
    End Function

    ''' <summary>
    ''' Each String() becomes one grid row, with its elements filling cells in column order.
    ''' </summary>
    Private Sub Popular_Colunas(ByRef ListaDados As List(Of String()))
        For i = 0 To ListaDados.Count - 1
            dataGridView.Rows.Add(ListaDados(i))
        Next
    End Sub

    ''' <summary>
    ''' Produces the sequence 6, 372, 738 and so on: 366 per step, leaving room for the 334-pixel
    ''' chart height plus a margin.
    ''' </summary>
    Private Sub Definir_Localizacao()
        If Localizacao = 0 Then
            Localizacao = 6
        Else
            Localizacao += 366
        End If
    End Sub

    ''' <summary>
    ''' Replaces the shared chart and chartArea with new ones named after Ds_Descricao. By default
    ''' the chart sits in the right half at x 620 with a 620 by 334 size.
    ''' </summary>
    Private Sub Criar_Area_Grafico(ByRef Ds_Descricao As String)
        chartArea = New DataVisualization.Charting.ChartArea
        chart = New DataVisualization.Charting.Chart

        With chartArea
            .Name = Ds_Descricao
            .BackColor = SystemColors.Control
        End With

        With chart
            .Name = Ds_Descricao

            .ChartAreas.Add(chartArea)
            .Series.Add(Ds_Descricao)


            ' Exact match, including the accent. Only a chart with this name gets the second
            ' series that the period layout plots.
            If Ds_Descricao = "FaturamentoPeríodo" Then
                .Series.Add("")
            End If

            .Size = New Size(620, 334)
            .Location = New Point(620, 20)
            .BackColor = SystemColors.Control

        End With
    End Sub

    ''' <summary>
    ''' Requires that Criar_Area_Grafico has created the chart and that the shared axis lists are
    ''' filled. Period boxes get a full-width column chart; every other box gets a 3D pie.
    ''' </summary>
    Private Sub Definir_Propriedades_Graficas(ByRef Ds_Aba As String)

        With chart

            If Ds_Aba = DS_GB_PERIODO Or Ds_Aba = DS_GB_COMPRAS_PERIODO Then

                .Size = New Size(1140, 334)
                .Location = New Point(5, 20)
                .Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column
                .Palette = DataVisualization.Charting.ChartColorPalette.BrightPastel

                ' Pairs Eixo_X(i) with Eixo_Y(i), and with Eixo_Y2(i) for billing periods, so
                ' those lists need at least as many items as Eixo_X.
                For i = 0 To Eixo_X.Count - 1
                    .Series(0).Points.AddXY(Eixo_X(i)(0), Eixo_Y(i)(0))

                    If Ds_Aba = DS_GB_PERIODO Then
                        ' Series(1) exists only when the chart was created as
                        ' "FaturamentoPeríodo".
                        .Series(1).Points.AddXY(Eixo_X(i)(0), Eixo_Y2(i)(0))
                    End If

                Next

                If Ds_Aba = DS_GB_PERIODO Then
                    .Series(1).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    .Series(1).IsValueShownAsLabel = True
                End If

                .Series(0).IsValueShownAsLabel = True
                ' An interval of 1 shows every month label instead of letting the axis skip some.
                .ChartAreas(0).AxisX.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Days
                .ChartAreas(0).AxisX.Interval = 1
                .ChartAreas(0).AxisX.MajorGrid.Enabled = False
            Else
                .Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie

                .Series(0)("PieLabelStyle") = "Outside"

                .ChartAreas(0).Area3DStyle.Enable3D = True
                .ChartAreas(0).Area3DStyle.Inclination = 20
                .ChartAreas(0).Area3DStyle.Rotation = 50
                .ChartAreas(0).Area3DStyle.Perspective = 10
                .ChartAreas(0).Area3DStyle.LightStyle = DataVisualization.Charting.LightStyle.Realistic

                .Palette = DataVisualization.Charting.ChartColorPalette.BrightPastel

                For i = 0 To Eixo_X.Count - 1
                    .Series(0).Points.AddXY(Eixo_X(i)(0), Eixo_Y(i)(0))
                    ' Each slice shows its share of the whole with two decimals. A value of 250
                    ' out of 1000 shows 25.00%.
                    .Series(0).Points(i).Label = "#PERCENT{P2}"
                    .Series(0).Points(i).Font = New Font("Tahoma", 8)
                    .Series(0).Points(i).CustomProperties = "Exploded=true"
                Next

                .Series(0).IsValueShownAsLabel = True

                ' The chart is new, so the legend added here is Legends(0).
                .Legends.Add(Ds_Aba)
                .Legends(0).Docking = DataVisualization.Charting.Docking.Bottom
                .Legends(0).Alignment = StringAlignment.Center
                .Legends(0).Font = New Font("Tahoma", 8)
                .Legends(0).BackColor = Control.DefaultBackColor

                ' Each legend entry shows its point's X label.
                .Series(0).LegendText = "#VALX"

                ' Sorting runs after the labels are set, and the labels move with their points, so
                ' slices appear largest first.
                .DataManipulator.Sort(DataVisualization.Charting.PointSortOrder.Descending, .Series(0))

            End If

        End With

    End Sub

    ''' <summary>
    ''' Places the configured chart inside the shared groupBox.
    ''' </summary>
    Private Sub Adicionar_Graficos_Ao_GroupBox()
        groupBox.Controls.Add(chart)
    End Sub

    ''' <summary>
    ''' Adds the shared tabPage to the main tab control.
    ''' </summary>
    Private Sub Adicionar_Tab_Ao_Principal()
        tab_Principal.Controls.Add(tabPage)
    End Sub

End Class
