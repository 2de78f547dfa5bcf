' Builds the data behind the materials delivery-control reports of frm_Rel_Materiais. It produces
' a SQL INSERT...SELECT that fills TMP_CONTROLE_ENTREGAS from TBL_CONTROLE_ENTREGAS, and a Crystal
' Reports document for the Kardex-by-entity layout 2 report. Both paths read the same form fields:
' the initial and final date boxes, plus semicolon-separated code lists for company, branch,
' product, subgroup, entity, seller, CME and other material attributes. ObterCodigos is the shared
' parser that turns each code list into normalized integer strings before they are spliced into
' SQL text or report filters. Carrega_Imagens only sets images on the menu bar and buttons from
' the main form's image list.
Imports System.Text
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns the menu ImageList and each button's icon by fixed index into
    ''' frm_Principal.img_Menus, so the list must hold at least 146 images. Any exception, such as
    ''' an index out of range, is passed to Trata_Erros with the message and this method's name
    ''' instead of propagating.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images.Item(145)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns, without running it, an INSERT into dbo.TMP_CONTROLE_ENTREGAS whose SELECT columns
    ''' map by position onto the 19 target columns, so CONTROLE_ENTREGAS.CD_ENTIDADE lands in
    ''' CD_CLIENTE and Codigo_Usuario in CD_USUARIO. Filters are gathered first into three builders
    ''' because the same conditions must be written against three table aliases. CDate on the date
    ''' boxes throws if either text is not a date.
    ''' </summary>
    Private Function GetSqlCarregarTabelaControleEntrega() As String
        Dim sqlControleEntrega As New StringBuilder
        ' Conditions on the CONTROLE_ENTREGAS and MATERIAIS aliases, used by the main select and
        ' by the balances branch.
        Dim where As New StringBuilder
        ' Conditions on the CONTROLE_ENTREGAS_ANTERIORES and MATERIAIS_ENTREGAS_ANTERIORES
        ' aliases, used inside the prior-balance subquery.
        Dim whereSaldoAnterior As New StringBuilder
        ' Receives only the company and branch conditions; the NOT EXISTS subquery that uses it is
        ' already correlated on material and entity.
        Dim wherePeriodoFiltrado As New StringBuilder

        ' The company filter is added only when every ';'-separated piece passes IsNumeric;
        ' otherwise no company restriction is applied at any level.
        If ed_Empresa.Text.Split(";"c).All(Function(x) IsNumeric(x)) Then
            ' Example: "1;3" gives " AND (CONTROLE_ENTREGAS.CD_EMPRESA = 1 OR
            ' CONTROLE_ENTREGAS.CD_EMPRESA = 3)". The parentheses keep the OR chain from binding
            ' with the surrounding ANDs. Unlike the lists below, the text is inserted as typed
            ' rather than re-rendered through ObterCodigos.
            where.Append(String.Format(" AND (CONTROLE_ENTREGAS.CD_EMPRESA = {0})", ed_Empresa.Text.Replace(";", " OR CONTROLE_ENTREGAS.CD_EMPRESA = ")))
            whereSaldoAnterior.Append(String.Format(" AND (CONTROLE_ENTREGAS_ANTERIORES.CD_EMPRESA = {0})", ed_Empresa.Text.Replace(";", " OR CONTROLE_ENTREGAS_ANTERIORES.CD_EMPRESA = ")))
            wherePeriodoFiltrado.Append(String.Format(" AND (CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_EMPRESA = {0})", ed_Empresa.Text.Replace(";", " OR CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_EMPRESA = ")))
        End If

        ' The branch filter follows the same all-pieces-numeric rule and OR-chain shape as the
        ' company filter, applied to all three builders.
        If ed_Filial.Text.Split(";"c).All(Function(x) IsNumeric(x)) Then
            where.Append(String.Format(" AND (CONTROLE_ENTREGAS.CD_FILIAL = {0})", ed_Filial.Text.Replace(";", " OR CONTROLE_ENTREGAS.CD_FILIAL = ")))
            whereSaldoAnterior.Append(String.Format(" AND (CONTROLE_ENTREGAS_ANTERIORES.CD_FILIAL = {0})", ed_Filial.Text.Replace(";", " OR CONTROLE_ENTREGAS_ANTERIORES.CD_FILIAL = ")))
            wherePeriodoFiltrado.Append(String.Format(" AND (CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_FILIAL = {0})", ed_Filial.Text.Replace(";", " OR CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_FILIAL = ")))
        End If

        ' Product, subgroup and entity lists go through ObterCodigos. Blank text yields an empty
        ' array and no condition, while a non-integer piece throws from Long.Parse rather than
        ' being skipped.
        Dim produtos = ObterCodigos(txt_Produto.Text)
        If produtos.Length > 0 Then
            where.Append(String.Format(" AND (CONTROLE_ENTREGAS.CD_MATERIAL = {0})", String.Join(" OR CONTROLE_ENTREGAS.CD_MATERIAL = ", produtos)))
            whereSaldoAnterior.Append(String.Format(" AND (CONTROLE_ENTREGAS_ANTERIORES.CD_MATERIAL = {0})", String.Join(" OR CONTROLE_ENTREGAS_ANTERIORES.CD_MATERIAL = ", produtos)))
        End If

        ' Subgroup is a column of MATERIAIS, so it is written against the material alias joined in
        ' each query rather than the delivery table.
        Dim subgrupos = ObterCodigos(txt_SubGrupo.Text)
        If subgrupos.Length > 0 Then
            where.Append(String.Format(" AND (MATERIAIS.CD_SUBGRUPO = {0})", String.Join(" OR MATERIAIS.CD_SUBGRUPO = ", subgrupos)))
            whereSaldoAnterior.Append(String.Format(" AND (MATERIAIS_ENTREGAS_ANTERIORES.CD_SUBGRUPO = {0})", String.Join(" OR MATERIAIS_ENTREGAS_ANTERIORES.CD_SUBGRUPO = ", subgrupos)))
        End If

        Dim entidades = ObterCodigos(txt_Entidade.Text)
        If entidades.Length > 0 Then
            where.Append(String.Format(" AND (CONTROLE_ENTREGAS.CD_ENTIDADE = {0})", String.Join(" OR CONTROLE_ENTREGAS.CD_ENTIDADE = ", entidades)))
            whereSaldoAnterior.Append(String.Format(" AND (CONTROLE_ENTREGAS_ANTERIORES.CD_ENTIDADE = {0})", String.Join(" OR CONTROLE_ENTREGAS_ANTERIORES.CD_ENTIDADE = ", entidades)))
        End If

        ' Seller and CME codes are not in the delivery table. An entry qualifies when its invoice,
        ' or the invoice imported into its other note, has an item matching the lists. With both
        ' lists filled they are combined with AND, e.g. sellers {3,5} and CME {2} give
        ' "CD_VENDEDOR IN (3, 5) AND CD_CME IN (2)".
        Dim vendedores = ObterCodigos(txt_Vendedor.Text)
        Dim cmes = ObterCodigos(txt_CME.Text)
        If vendedores.Length > 0 OrElse cmes.Length > 0 Then
            Dim texto_vendedores = If(vendedores.Length = 0, Nothing, String.Join(", ", vendedores))
            Dim texto_cmes = If(cmes.Length = 0, Nothing, String.Join(", ", cmes))

            Dim filtro_vendedores As String = If(texto_vendedores IsNot Nothing, String.Format(" TBL_NOTAS_FATURAMENTO_ITENS.CD_VENDEDOR IN ({0})", texto_vendedores), "")
            Dim filtro_cme As String = If(texto_cmes IsNot Nothing, String.Format(" TBL_NOTAS_FATURAMENTO_ITENS.CD_CME IN ({0})", texto_cmes), "")

            Dim filtro() As String = {filtro_vendedores, filtro_cme}
            ' Empty parts are dropped so the join never leaves a dangling AND. The enclosing If
            ' guarantees at least one part survives, so the WHERE {0} clauses below are never
            ' empty.
            Dim filtro_agrupado As String = String.Join(" AND ", filtro.Where(Function(x) Not String.IsNullOrEmpty(x)))

            ' Two IN subqueries are ORed inside one outer parenthesis. One matches invoice items
            ' directly via CD_NOTA_FATURAMENTO; the other matches issued notes linked through
            ' CD_NOTA_FATURAMENTO_IMPORTADA to an invoice whose items match.
            where.Append(" AND (CONTROLE_ENTREGAS.CD_NOTA_FATURAMENTO IN (")
            where.Append("     SELECT TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO_ITENS")
            where.Append(String.Format("    WHERE {0} ) ", filtro_agrupado))
            where.Append(" OR CONTROLE_ENTREGAS.CD_OUTRAS_NOTAS IN (")
            where.Append("     SELECT DISTINCT TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA FROM TBL_NOTAS_EMITIDAS_ITENS")
            where.Append("     INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA")
            where.Append("     INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA")
            where.Append("     INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS ON TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
            where.Append(String.Format("    WHERE {0} ) ) ", filtro_agrupado))

            ' The prior-balance version of the invoice subquery also keeps only invoices whose
            ' DT_EMISSAO falls between the initial and final dates. The issued-notes part carries
            ' no date condition.
            whereSaldoAnterior.Append(" AND (CONTROLE_ENTREGAS_ANTERIORES.CD_NOTA_FATURAMENTO IN (")
            whereSaldoAnterior.Append("       SELECT TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO_ITENS")
            whereSaldoAnterior.Append("       INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
            whereSaldoAnterior.Append(String.Format("      WHERE TBL_NOTAS_FATURAMENTO.DT_EMISSAO BETWEEN CONVERT(DATETIME, '{0}', 102)", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
            whereSaldoAnterior.Append(String.Format("      AND CONVERT(DATETIME, '{0}', 102)", Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
            whereSaldoAnterior.Append(String.Format("      AND {0} ) ", filtro_agrupado))
            whereSaldoAnterior.Append(" OR CONTROLE_ENTREGAS_ANTERIORES.CD_OUTRAS_NOTAS IN (")
            whereSaldoAnterior.Append("       SELECT DISTINCT TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA FROM TBL_NOTAS_EMITIDAS_ITENS")
            whereSaldoAnterior.Append("       INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA")
            whereSaldoAnterior.Append("       INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA")
            whereSaldoAnterior.Append("       INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS ON TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
            whereSaldoAnterior.Append(String.Format("      WHERE {0} ) ) ", filtro_agrupado))
        End If


        ' The target column order here fixes the order that every SELECT below must follow, column
        ' for column, including both UNION ALL branches.
        sqlControleEntrega.Append("INSERT INTO dbo.TMP_CONTROLE_ENTREGAS ( ")
        sqlControleEntrega.Append("           CD_EMPRESA, CD_CLIENTE, CD_FILIAL, CD_LANCAMENTO, CD_MATERIAL, ")
        sqlControleEntrega.Append("           CD_USUARIO, DS_HISTORICO, DS_ORIGEM, DS_CLIENTE, DS_CIDADE_CLIENTE, DS_MATERIAL, ")
        sqlControleEntrega.Append("           DS_SIGLA, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, NR_QUANTIDADE_DEBITO, ")
        sqlControleEntrega.Append("           NR_QUANTIDADE_VENDIDA, VL_LANCAMENTO, NR_QUANTIDADE_SALDO_ANTERIOR ")
        sqlControleEntrega.Append("       ) ")

        ' Only when this form instance is named frm_Rel_Materiais_Controle_Entrega_Saldos, an
        ' extra block is prepended. It sums entries before the initial date into one row per
        ' entity and material, kept only when credit minus debit is above zero and the pair has no
        ' entry inside the period. Company, branch, document and prior balance are written as 0;
        ' date and launch code are the latest ones. Example: earlier credits 10 and debits 4 with
        ' no period movement give one row with credit 10, debit 4.
        If Me.Name.Equals("frm_Rel_Materiais_Controle_Entrega_Saldos") Then
            sqlControleEntrega.Append("SELECT 0 CD_EMPRESA, CONTROLE_ENTREGAS.CD_ENTIDADE, ")
            sqlControleEntrega.Append("       0 AS CD_FILIAL, MAX(CONTROLE_ENTREGAS.CD_LANCAMENTO) AS CD_LANCAMENTO, ")
            sqlControleEntrega.Append(String.Format("      CONTROLE_ENTREGAS.CD_MATERIAL, {0}, ", Codigo_Usuario))
            sqlControleEntrega.Append("       '' AS DS_HISTORICO, '' AS DS_ORIGEM, ")
            sqlControleEntrega.Append("       ENTIDADES.DS_ENTIDADE, ENTIDADES_CIDADES.DS_CIDADE, MATERIAIS.DS_MATERIAL,")
            sqlControleEntrega.Append("       MATERIAIS_UNIDADE.DS_ABREVIATURA, MAX(CONTROLE_ENTREGAS.DT_LANCAMENTO), ")
            sqlControleEntrega.Append("       0 AS NR_DOCUMENTO, SUM(CONTROLE_ENTREGAS.NR_QUANTIDADE_CREDITO), ")
            sqlControleEntrega.Append("       SUM(CONTROLE_ENTREGAS.NR_QUANTIDADE_DEBITO), SUM(CONTROLE_ENTREGAS.NR_QUANTIDADE_VENDIDA), ")
            sqlControleEntrega.Append("       SUM(CONTROLE_ENTREGAS.VL_LANCAMENTO), 0 AS NR_QUANTIDADE_SALDO ")
            sqlControleEntrega.Append("  FROM dbo.TBL_CONTROLE_ENTREGAS CONTROLE_ENTREGAS ")
            sqlControleEntrega.Append(" INNER JOIN dbo.TBL_ENTIDADES ENTIDADES ")
            sqlControleEntrega.Append("    ON ENTIDADES.CD_ENTIDADE = CONTROLE_ENTREGAS.CD_ENTIDADE ")
            sqlControleEntrega.Append(" INNER JOIN dbo.TBL_ENDERECO_CIDADES ENTIDADES_CIDADES ")
            sqlControleEntrega.Append("    ON ENTIDADES_CIDADES.CD_CIDADE = ENTIDADES.CD_CIDADE ")
            sqlControleEntrega.Append(" INNER JOIN dbo.TBL_MATERIAIS MATERIAIS ")
            sqlControleEntrega.Append("    ON MATERIAIS.CD_MATERIAL = CONTROLE_ENTREGAS.CD_MATERIAL ")
            sqlControleEntrega.Append(" INNER JOIN dbo.TBL_MATERIAIS_UNIDADE MATERIAIS_UNIDADE ")
            sqlControleEntrega.Append("    ON MATERIAIS_UNIDADE.CD_UNIDADE = MATERIAIS.CD_UNIDADE ")
            ' Dates are sent as fixed yyyy-MM-dd text inside CONVERT style 102, so the SQL text
            ' does not vary with the client's regional date format.
            sqlControleEntrega.Append(String.Format("WHERE CONTROLE_ENTREGAS.DT_LANCAMENTO < CONVERT(DATETIME, '{0}', 102) ", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
            sqlControleEntrega.Append(where.ToString)
            ' NOT EXISTS removes pairs that do move in the period, since those already appear
            ' through the main select below and would otherwise be listed twice.
            sqlControleEntrega.Append("   AND NOT EXISTS ( ")
            sqlControleEntrega.Append("           SELECT CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_LANCAMENTO ")
            sqlControleEntrega.Append("             FROM dbo.TBL_CONTROLE_ENTREGAS CONTROLE_ENTREGAS_PERIODO_FILTRADO ")
            sqlControleEntrega.Append(String.Format("           WHERE (CONTROLE_ENTREGAS_PERIODO_FILTRADO.DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102)) ", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
            sqlControleEntrega.Append("              AND CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_MATERIAL = CONTROLE_ENTREGAS.CD_MATERIAL ")
            sqlControleEntrega.Append("              AND CONTROLE_ENTREGAS_PERIODO_FILTRADO.CD_ENTIDADE = CONTROLE_ENTREGAS.CD_ENTIDADE ")
            sqlControleEntrega.Append(wherePeriodoFiltrado.ToString)
            sqlControleEntrega.Append("       )")
            sqlControleEntrega.Append(" GROUP BY CONTROLE_ENTREGAS.CD_ENTIDADE, ")
            sqlControleEntrega.Append("       CONTROLE_ENTREGAS.CD_MATERIAL, ")
            sqlControleEntrega.Append("       ENTIDADES.DS_ENTIDADE, ")
            sqlControleEntrega.Append("       ENTIDADES_CIDADES.DS_CIDADE, ")
            sqlControleEntrega.Append("       MATERIAIS.DS_MATERIAL, ")
            sqlControleEntrega.Append("       MATERIAIS_UNIDADE.DS_ABREVIATURA ")
            sqlControleEntrega.Append("HAVING (SUM(CONTROLE_ENTREGAS.NR_QUANTIDADE_CREDITO) - SUM(CONTROLE_ENTREGAS.NR_QUANTIDADE_DEBITO)) > 0 ")
            ' UNION ALL keeps every row of both selects without removing duplicates.
            sqlControleEntrega.Append(" UNION ALL ")
        End If


        ' The main select returns one row per delivery entry whose DT_LANCAMENTO lies between the
        ' two dates inclusive. Entity, city, material and unit descriptions come from inner joins,
        ' so entries lacking any of those related rows are left out.
        sqlControleEntrega.Append("SELECT CONTROLE_ENTREGAS.CD_EMPRESA, CONTROLE_ENTREGAS.CD_ENTIDADE, ")
        sqlControleEntrega.Append("       CONTROLE_ENTREGAS.CD_FILIAL, CONTROLE_ENTREGAS.CD_LANCAMENTO, ")
        sqlControleEntrega.Append(String.Format("      CONTROLE_ENTREGAS.CD_MATERIAL, {0}, ", Codigo_Usuario))
        sqlControleEntrega.Append("       CONTROLE_ENTREGAS.DS_HISTORICO, CONTROLE_ENTREGAS.DS_ORIGEM, ")
        sqlControleEntrega.Append("       ENTIDADES.DS_ENTIDADE, ENTIDADES_CIDADES.DS_CIDADE, MATERIAIS.DS_MATERIAL,")
        sqlControleEntrega.Append("       MATERIAIS_UNIDADE.DS_ABREVIATURA, CONTROLE_ENTREGAS.DT_LANCAMENTO, ")
        sqlControleEntrega.Append("       CONTROLE_ENTREGAS.NR_DOCUMENTO, CONTROLE_ENTREGAS.NR_QUANTIDADE_CREDITO, ")
        sqlControleEntrega.Append("       CONTROLE_ENTREGAS.NR_QUANTIDADE_DEBITO, CONTROLE_ENTREGAS.NR_QUANTIDADE_VENDIDA, ")
        sqlControleEntrega.Append("       CONTROLE_ENTREGAS.VL_LANCAMENTO, ISNULL(ENTREGA_ANTERIORES.NR_QUANTIDADE_SALDO, 0) ")
        sqlControleEntrega.Append("  FROM dbo.TBL_CONTROLE_ENTREGAS CONTROLE_ENTREGAS ")
        sqlControleEntrega.Append(" INNER JOIN dbo.TBL_ENTIDADES ENTIDADES ")
        sqlControleEntrega.Append("    ON ENTIDADES.CD_ENTIDADE = CONTROLE_ENTREGAS.CD_ENTIDADE ")
        sqlControleEntrega.Append(" INNER JOIN dbo.TBL_ENDERECO_CIDADES ENTIDADES_CIDADES ")
        sqlControleEntrega.Append("    ON ENTIDADES_CIDADES.CD_CIDADE = ENTIDADES.CD_CIDADE ")
        sqlControleEntrega.Append(" INNER JOIN dbo.TBL_MATERIAIS MATERIAIS ")
        sqlControleEntrega.Append("    ON MATERIAIS.CD_MATERIAL = CONTROLE_ENTREGAS.CD_MATERIAL ")
        sqlControleEntrega.Append(" INNER JOIN dbo.TBL_MATERIAIS_UNIDADE MATERIAIS_UNIDADE ")
        sqlControleEntrega.Append("    ON MATERIAIS_UNIDADE.CD_UNIDADE = MATERIAIS.CD_UNIDADE ")
        ' Computes the prior balance per entity and material: the sum of credits minus the sum of
        ' debits of all entries before the initial date, filtered by whereSaldoAnterior. LEFT JOIN
        ' plus ISNULL gives 0 for pairs with no earlier entries. For example, earlier credits 10
        ' and debits 4 give 6 on every period row of that pair.
        sqlControleEntrega.Append("  LEFT OUTER JOIN ( ")
        sqlControleEntrega.Append("           SELECT (SUM(CONTROLE_ENTREGAS_ANTERIORES.NR_QUANTIDADE_CREDITO) - SUM(CONTROLE_ENTREGAS_ANTERIORES.NR_QUANTIDADE_DEBITO)) AS NR_QUANTIDADE_SALDO, ")
        sqlControleEntrega.Append("                  CONTROLE_ENTREGAS_ANTERIORES.CD_ENTIDADE, CONTROLE_ENTREGAS_ANTERIORES.CD_MATERIAL ")
        sqlControleEntrega.Append("             FROM dbo.TBL_CONTROLE_ENTREGAS CONTROLE_ENTREGAS_ANTERIORES ")
        sqlControleEntrega.Append("            INNER JOIN dbo.TBL_MATERIAIS MATERIAIS_ENTREGAS_ANTERIORES ")
        sqlControleEntrega.Append("               ON MATERIAIS_ENTREGAS_ANTERIORES.CD_MATERIAL = CONTROLE_ENTREGAS_ANTERIORES.CD_MATERIAL ")
        sqlControleEntrega.Append(String.Format("           WHERE CONTROLE_ENTREGAS_ANTERIORES.DT_LANCAMENTO < CONVERT(DATETIME, '{0}', 102) ", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")))
        sqlControleEntrega.Append(whereSaldoAnterior.ToString)
        sqlControleEntrega.Append("            GROUP BY CONTROLE_ENTREGAS_ANTERIORES.CD_ENTIDADE, ")
        sqlControleEntrega.Append("                  CONTROLE_ENTREGAS_ANTERIORES.CD_MATERIAL ")
        sqlControleEntrega.Append("       ) AS ENTREGA_ANTERIORES ")
        sqlControleEntrega.Append("    ON ENTREGA_ANTERIORES.CD_ENTIDADE = CONTROLE_ENTREGAS.CD_ENTIDADE ")
        sqlControleEntrega.Append("   AND ENTREGA_ANTERIORES.CD_MATERIAL = CONTROLE_ENTREGAS.CD_MATERIAL ")
        sqlControleEntrega.Append(String.Format("WHERE (CONTROLE_ENTREGAS.DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102)) ", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
        ' Every condition in the where builder starts with " AND ", so appending it last extends
        ' the date condition directly.
        sqlControleEntrega.Append(where.ToString)
        Return sqlControleEntrega.ToString
    End Function

#Region "rel_Kardex_Entidade_Layout2"

    ''' <summary>
    ''' Chooses how to show the Kardex-by-entity layout 2 report. When
    ''' UtilitariosRelatorio.VerificarRelatorioPadraoNovo returns true for the report name, a
    ''' ReportDocument is built here and passed to ExibirRelatorio. Otherwise the layout file name
    ''' and titles are handed to Centra_Relatorio.
    ''' </summary>
    Public Sub VerificarChamadaRelatorioEntidadeLayout2()

        If UtilitariosRelatorio.VerificarRelatorioPadraoNovo("rel_Kardex_Entidade_Layout2") Then
            Dim report = CriarRelatorioEntidadeLayout2()
            UtilitariosRelatorio.ExibirRelatorio(report, "Relatório Entidade 2")
        Else
            Centra_Relatorio("rel_Kardex_Entidade_Layout2.lay", Me.Text, "Relatório de Kardex por Entidade - Layout 2", Nothing, "", 0)
        End If
    End Sub

    ''' <summary>
    ''' Loads the .lay file from rpt\grafico under the application directory and points it at the
    ''' report server and database with the stored credentials. It then fills the three parameters
    ''' the layout expects. CDate throws on an unparsable date box before the report is returned.
    ''' </summary>
    Private Function CriarRelatorioEntidadeLayout2() As ReportDocument
        Dim report = New ReportDocument()
        report.Load(String.Format("{0}\rpt\grafico\rel_Kardex_Entidade_Layout2.lay", My.Application.Info.DirectoryPath))
        report.SetDatabaseLogon(User_DB, Senha_DB, Ds_ServerName_Relatorio, Ds_DatabaseName_Relatorio)

        report.SetParameterValue("dataInicial", CDate(txt_DtInicial.Text))
        report.SetParameterValue("dataFinal", CDate(txt_DtFinal.Text))

        report.SetParameterValue("filtros", RetonarFiltrosRelatorioEntidade2())

        Return report
    End Function

    ''' <summary>
    ''' Builds the extra WHERE text passed as the filtros parameter. Blank entries are removed
    ''' before joining, and because the status condition is always present the result is never just
    ''' "AND ". Example: status index 0 and product "5;8" with all else empty give "AND X_ATIVO
    ''' in(1) AND SEL_MATERIAIS.CD_MATERIAL in(5,8)".
    ''' </summary>
    Private Function RetonarFiltrosRelatorioEntidade2() As String
        Dim listaFiltros As New List(Of String)


        'STATUS
        Dim ativo = If(cmb_Status_Produto.SelectedIndex = 0, 1,
            If(cmb_Status_Produto.SelectedIndex = 1, 0, "0,1"))

        ' Status index 0 maps to 1 and index 1 to 0. Any other index, including -1 when nothing is
        ' selected, maps to "0,1".
        listaFiltros.Add($"X_ATIVO in({ativo})")

        ' Each RetornarFiltroIn call returns "" for a box without codes; those entries are dropped
        ' at the final join.
        listaFiltros.Add($"{RetornarFiltroIn(txt_Produto, "SEL_MATERIAIS.CD_MATERIAL")}")
        listaFiltros.Add($"{RetornarFiltroIn(ed_Empresa, "TBL_MATERIAIS_ESTOQUE.CD_EMPRESA")}")
        listaFiltros.Add($"{RetornarFiltroIn(ed_Filial, "TBL_MATERIAIS_ESTOQUE.CD_FILIAL")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_SubGrupo, "SEL_MATERIAIS.CD_SUBGRUPO")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Grupo, "SEL_MATERIAIS.CD_GRUPO")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Marca, "SEL_MATERIAIS.CD_MARCA")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Classificacao, "SEL_MATERIAIS.CD_CLASSIFICACAO")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Tipo, "SEL_MATERIAIS.CD_TIPO")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Fornecedor_Principal, "SEL_MATERIAIS.CD_FORNECEDOR")}")
        listaFiltros.Add($"{RetornarFiltroIn(txt_Localizacao_Estoque, "SEL_MATERIAIS.CD_LOCALIZACAO_ESTOQUE_CADASTRO")}")

        ' Company and branch here pass through ObterCodigos, so a non-numeric piece throws instead
        ' of removing the filter as in the SQL builder above.
        Return String.Format("AND {0}", String.Join(" AND ", listaFiltros.Where(Function(x) x.Trim <> "")))
    End Function

    ''' <summary>
    ''' Text that holds no codes skips the filter. Codes are joined with commas for IN, for
    ''' example "4;9" gives "CD_GRUPO in(4,9)".
    ''' </summary>
    Private Function RetornarFiltroIn(campo As TextBox, campoTabela As String) As String
        Dim codigos = ObterCodigos(campo.Text)
        If codigos.Length = 0 Then Return ""

        Return $"{campoTabela} in({String.Join(",", codigos)})"
    End Function

    ''' <summary>
    ''' Splits on ';', drops pieces that are blank after trimming, and parses each with Long.Parse
    ''' under the invariant culture, returning each number re-rendered as text. Example: " 007;
    ''' 12;;" gives {"7","12"}, and empty text gives an empty array. Non-integer text throws
    ''' FormatException and values beyond Long throw OverflowException. Nothing is caught here, so
    ''' callers receive the exception.
    ''' </summary>
    Private Function ObterCodigos(texto As String) As String()
        Return texto.Split(";"c).
            Where(Function(x) x.Trim() <> "").
            Select(Function(x) Long.Parse(x.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)).
            ToArray()
    End Function

#End Region

End Class
