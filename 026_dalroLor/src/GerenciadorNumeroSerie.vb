''' <summary>
''' Handles the serial numbers of products on a return note: it works out whether the note's items
''' still have serials available to return, asks the user, and then either records all of them or
''' opens a selection screen for a partial choice. ObterTipoDevolucaoNumeroSerie classifies the case
''' from summed quantities. SqlNumerosSerieDisponiveis builds the availability query, which the
''' total path inserts directly and the partial path hands to the screen. ControlarNumerosSerie runs
''' these steps in order and finally passes each serial record of the note to the repository update.
''' Every query uses the note code and return type fixed at construction and embeds
''' Variaveis.Codigo_Usuario as a literal.
''' </summary>
Public Class GerenciadorNumeroSerie

    ''' <summary>
    ''' Created once in the constructor and used only after the user accepts, to fetch the note's
    ''' serial records and update each one.
    ''' </summary>
    Private _outrasNotasRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.OutrasNotasRepositorio
    ''' <summary>
    ''' Code of the return note. It is interpolated into every query as CD_NOTA, passed to the
    ''' selection screen, and narrowed with CInt for the repository call.
    ''' </summary>
    Private _codigoLancamento As Long
    ''' <summary>
    ''' Return kind. It decides which origin blocks (CD_ORIGEM 1, 3 or 5) the two query builders
    ''' emit, and whether the serial step is skipped outright.
    ''' </summary>
    Private _tipoDevolucao As TipoDevolucao

    ''' <summary>
    ''' Only stores the values and creates the repository. No database work happens until
    ''' ControlarNumerosSerie is called.
    ''' </summary>
    Public Sub New(CodigoLancamento As Long, TipoDevolucao As TipoDevolucao)
        _outrasNotasRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.OutrasNotasRepositorio()
        _codigoLancamento = CodigoLancamento
        _tipoDevolucao = TipoDevolucao
    End Sub

    ''' <summary>
    ''' Entry point. It resolves the serial type first, so a note with nothing to return never shows
    ''' the question. After a Yes and either recording path, it runs the repository update for the
    ''' note's serial records.
    ''' </summary>
    Public Sub ControlarNumerosSerie()
        Dim TipoNumeroSerie As TipoDevolucaoNumeroSerie = ObterTipoDevolucaoNumeroSerie()

        ' A zero result ends the flow here without asking the user anything.
        If TipoNumeroSerie = 0 Then
            Return
        End If

        ' vbDefaultButton2 makes No the default button, so pressing Enter skips the whole serial
        ' step, including the repository update below.
        If MsgBox($"A nota devolvida possui números de série informados nos produtos.{Chr(13) & Chr(10)}Deseja realizar a devolução dos números de série?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
            ' Only TOTAL inserts automatically. Any other non-zero type opens the selection
            ' screen.
            If TipoNumeroSerie = TipoDevolucaoNumeroSerie.TOTAL Then
                ControlarNumeroSerieDevolucaoTotal()
            Else
                ControlarNumeroSerieDevolucaoParcial()
            End If

            ' Runs after either path and after any error swallowed inside them. For each row the
            ' repository returns for this note code, it calls AtualizarSerieArmamento with that
            ' row's launch code, item code and serial description.
            _outrasNotasRepositorio.ObterOutrasNotasItensNumeroSerie(CInt(_codigoLancamento)).ToList().ForEach(Sub(item) _outrasNotasRepositorio.AtualizarSerieArmamento(item.CodigoLancamento, item.CodigoItem, item.DescricaoNumeroSerie))
        End If
    End Sub

    ''' <summary>
    ''' The selection screen lists the serial numbers still available for the return and records
    ''' the ones the user ticks. Variaveis.Codigo_Pesquisado keeps the note code, as before.
    ''' </summary>
    Private Sub ControlarNumeroSerieDevolucaoParcial()
        Variaveis.Codigo_Pesquisado = _codigoLancamento
        ' The screen receives the same availability query the total path inserts from, so both
        ' paths offer the same serial set. The form is disposed when the Using block ends, after
        ' Centra_Pesquisa_Sem_Maximizar returns.
        Using tela As New frm_Outras_Notas_Gerenciador_Numero_Serie(_codigoLancamento, SqlNumerosSerieDisponiveis())
            Procedures.Centra_Pesquisa_Sem_Maximizar(tela)
        End Using
    End Sub

    ''' <summary>
    ''' Records every available serial of the note with one INSERT ... SELECT, without asking which
    ''' ones. It is reached only when ObterTipoDevolucaoNumeroSerie returned TOTAL, which needs a
    ''' return type both query builders handle.
    ''' </summary>
    Private Sub ControlarNumeroSerieDevolucaoTotal()
        Dim strSQL As New Text.StringBuilder

        ' INSERT ... SELECT matches columns by position, so this column order must match every
        ' SELECT of SqlNumerosSerieDisponiveis.
        strSQL.Append("INSERT INTO TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE ( ")
        strSQL.Append("           CD_NOTA, CD_ITEM, CD_ITEM_NF, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, ")
        strSQL.Append("           DS_UNIDADE, DS_NR_SERIE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE ")
        strSQL.Append("       ) ")
        strSQL.Append(SqlNumerosSerieDisponiveis())

        Try
            ' A failure is reported through Trata_Erros and not rethrown, so ControlarNumerosSerie
            ' still goes on to the repository update afterwards.
            ConexaoBd.CnBanco.Execute(strSQL.ToString(), System.Reflection.Missing.Value)
        Catch Excecao As Exception
            ' The message carries the method name found by reflection, and this class name is
            ' passed as the source.
            Call Procedures.Trata_Erros($"{Excecao.Message}{Chr(13) & Chr(10)}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "GerenciadorNumeroSerie", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The serial numbers of the return's origin items not yet on a finalized return of the same
    ''' origin document, one row per serial, in the column order of
    ''' TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE (CD_NOTA ... NR_QUANTIDADE).
    ''' </summary>
    Private Function SqlNumerosSerieDisponiveis() As String
        ' The result is assembled from up to two SELECT blocks chosen by _tipoDevolucao. For
        ' example, DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS passes both the first and second type
        ' checks and gives "SELECT (origin 1) UNION ALL SELECT (origin 3)". DEVOLUCAO_TOTAL_COMPRA
        ' gives only the purchase SELECT. Any other type returns an empty string.
        Dim strSQL As New Text.StringBuilder

        ' Sale-origin block (CD_ORIGEM = 1). Here the origin item is a billing item, and its
        ' serials come from TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE. CD_ITEM is copied from the
        ' serial row, unlike the other blocks, which number it.
        If _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS Then
            ' DISTINCT applies to this block only. The UNION ALL appended later does not remove
            ' duplicates across blocks.
            strSQL.Append("SELECT DISTINCT DOCUMENTOS_IMPORTADOS.CD_NOTA, ")
            strSQL.Append("       NUMEROS_SERIE.CD_ITEM,")
            strSQL.Append("       NUMEROS_SERIE.CD_ITEM_NF, ")
            ' The current user's code is written into the SQL as a literal for both the creating
            ' and the updating user columns.
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIO, ")
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIOAT, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.CD_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_UNIDADE, ")
            strSQL.Append("       NUMEROS_SERIE.DS_NR_SERIE, ")
            ' Empty note and server time for both timestamps, so the inserted rows match the
            ' target table's column list position by position.
            strSQL.Append("       '' AS DS_OBS, ")
            strSQL.Append("       GETDATE() AS DT_CADASTRO, ")
            strSQL.Append("       GETDATE() AS DT_ATUALIZACAO, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS NOTAS_FATURAMENTO_ITENS ")
            ' CD_ID_ITEM_DEVOLUCAO on the return item points at the billing item it returns. This
            ' link is what ties each returned line to its original serials.
            strSQL.Append("    ON NOTAS_FATURAMENTO_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("    ON NUMEROS_SERIE.CD_LANCAMENTO = NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO ")
            strSQL.Append("   AND NUMEROS_SERIE.CD_MATERIAL = NOTAS_FATURAMENTO_ITENS.CD_MATERIAL ")
            ' Serials are matched to the billing item by launch, material and item number
            ' together, so serials of other items of the same launch are not picked up.
            strSQL.Append("   AND NUMEROS_SERIE.CD_ITEM_NF = NOTAS_FATURAMENTO_ITENS.CD_ITEM ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 1 ")
            ' Removes serials already recorded on emitted notes with CD_STATUS = 2 whose items
            ' point back to any item of the same origin launch (CD_LANCAMENTO_ORIGEM). This keeps
            ' a serial from being returned twice across several partial returns.
            strSQL.Append("   AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("           SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("               ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("               ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS NOTAS_FATURAMENTO_ITENS ")
            strSQL.Append("               ON NOTAS_FATURAMENTO_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("            WHERE NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("       ) ")
        End If

        ' Extra block for returns of other notes (CD_ORIGEM = 3). Both types here also pass the
        ' sale check above, so a first SELECT always exists before this UNION ALL.
        If _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS Then
            strSQL.Append(" UNION ALL ")
            strSQL.Append("SELECT DOCUMENTOS_IMPORTADOS.CD_NOTA, ")
            ' Numbers the serials 1..n within each note item, and the item's own number goes into
            ' CD_ITEM_NF. For example, three available serials on item 4 become CD_ITEM 1, 2, 3
            ' with CD_ITEM_NF 4. The window runs after WHERE, so excluded serials leave no gaps.
            ' Because the ORDER BY column is constant inside each partition, which serial gets
            ' which number depends on row order.
            strSQL.Append("       ROW_NUMBER () OVER ( ")
            strSQL.Append("           PARTITION BY NOTAS_EMITIDAS_ITENS.CD_NOTA, NOTAS_EMITIDAS_ITENS.CD_ITEM ")
            strSQL.Append("               ORDER BY NOTAS_EMITIDAS_ITENS.CD_ITEM ")
            strSQL.Append("       ) AS CD_ITEM, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.CD_ITEM AS CD_ITEM_NF, ")
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIO, ")
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIOAT, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.CD_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_UNIDADE, ")
            strSQL.Append("       NUMEROS_SERIE.DS_NR_SERIE, ")
            strSQL.Append("       '' AS DS_OBS, ")
            strSQL.Append("       GETDATE() AS DT_CADASTRO, ")
            strSQL.Append("       GETDATE() AS DT_ATUALIZACAO, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS_DEVOLUCAO ")
            ' Here the origin item is itself an emitted-note item, so its serials are read from
            ' the same emitted-note serial table that the insert writes to.
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("    ON NUMEROS_SERIE.CD_NOTA = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_NOTA ")
            strSQL.Append("   AND NUMEROS_SERIE.CD_MATERIAL = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_MATERIAL ")
            strSQL.Append("   AND NUMEROS_SERIE.CD_ITEM_NF = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ITEM ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 3 ")
            strSQL.Append("   AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("           SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("               ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("               ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS_ORIGEM ")
            strSQL.Append("               ON NOTAS_EMITIDAS_ITENS_ORIGEM.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            ' The exclusion is scoped to returns whose pointed-to item belongs to the origin note,
            ' matched through CD_NOTA rather than a billing launch.
            strSQL.Append("            WHERE NOTAS_EMITIDAS_ITENS_ORIGEM.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("       ) ")
        ElseIf _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_COMPRA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_COMPRA Then
            strSQL.Append("SELECT DOCUMENTOS_IMPORTADOS.CD_NOTA, ")
            strSQL.Append("       ROW_NUMBER () OVER ( ")
            strSQL.Append("           PARTITION BY NOTAS_EMITIDAS_ITENS.CD_NOTA, NOTAS_EMITIDAS_ITENS.CD_ITEM ")
            strSQL.Append("               ORDER BY NOTAS_EMITIDAS_ITENS.CD_ITEM ")
            ' The same per-item numbering as in the other-notes block, so CD_ITEM restarts at 1
            ' for each note item.
            strSQL.Append("       ) AS CD_ITEM, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.CD_ITEM AS CD_ITEM_NF, ")
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIO, ")
            strSQL.Append($"      {Variaveis.Codigo_Usuario} AS CD_USUARIOAT, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.CD_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_MATERIAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.DS_UNIDADE, ")
            strSQL.Append("       NUMEROS_SERIE.DS_NR_SERIE, ")
            strSQL.Append("       '' AS DS_OBS, ")
            strSQL.Append("       GETDATE() AS DT_CADASTRO, ")
            strSQL.Append("       GETDATE() AS DT_ATUALIZACAO, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS NOTAFISCAL_ENTRADA_ITENS ")
            strSQL.Append("    ON NOTAFISCAL_ENTRADA_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("  JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("    ON NUMEROS_SERIE.CD_ENTRADA = NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA ")
            strSQL.Append("   AND NUMEROS_SERIE.CD_MATERIAL = NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL ")
            strSQL.Append("   AND NUMEROS_SERIE.CD_ITEM = NOTAFISCAL_ENTRADA_ITENS.CD_ITEM ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 5 ")
            strSQL.Append("   AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("           SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("               ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("             JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("               ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("              AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("             JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS NOTAFISCAL_ENTRADA_ITENS ")
            strSQL.Append("               ON NOTAFISCAL_ENTRADA_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            ' The exclusion compares the entry code with CD_LANCAMENTO_ORIGEM, so only earlier
            ' returns of the same purchase entry count.
            strSQL.Append("            WHERE NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("       ) ")
        End If

        ' Empty for return types none of the branches cover. Callers reach this only through paths
        ' where the type has already matched a branch.
        Return strSQL.ToString()
    End Function

    ''' <summary>
    ''' Classifies the note as having no serials to return, a total return, or a partial return. An
    ''' inner query yields one row per returned item whose origin item still has an unreturned
    ''' serial, carrying the returned quantity and the origin quantity minus what other status-2
    ''' notes already returned. The outer query sums both columns over all items.
    ''' </summary>
    Private Function ObterTipoDevolucaoNumeroSerie() As TipoDevolucaoNumeroSerie
        ' A zero type or a fiscal-coupon return yields NENHUM without touching the database.
        If _tipoDevolucao = 0 OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_CUPOM_FISCAL Then
            Return TipoDevolucaoNumeroSerie.NENHUM
        End If

        Dim strSQL As New Text.StringBuilder
        Dim Rst As New ADODB.Recordset

        ' An aggregate with no GROUP BY always returns one row. ISNULL turns "no qualifying items"
        ' into 0 and 0, which then maps to NENHUM.
        strSQL.Append("SELECT ISNULL(SUM(QUANTIDADE_DEVOLVIDA), 0) AS QUANTIDADE_DEVOLVIDA, ")
        strSQL.Append("       ISNULL(SUM(QUANTIDADE_SALDO), 0) AS QUANTIDADE_SALDO ")
        strSQL.Append("  FROM ( ")
        strSQL.Append("           SELECT NOTAS_NUMEROS_SERIE.QUANTIDADE_DEVOLVIDA, ")
        strSQL.Append("                  ( ")
        ' Remaining balance of one origin item: its original quantity minus the quantities on
        ' other notes with status 2 that point at it. For example, 10 sold with 3 already returned
        ' gives a balance of 7.
        strSQL.Append("                      NOTAS_NUMEROS_SERIE.QUANTIDADE_LANCAMENTO_ORIGINAL - ")
        ' Unmatched LEFT JOIN rows have a NULL status, and ISNULL makes that 0, so they subtract
        ' nothing and fall into the ELSE branch.
        strSQL.Append("                      SUM(CASE WHEN (ISNULL(NOTAS_FATURADA.CD_STATUS, 0) = 2) THEN NOTAS_FATURADA_ITENS.NR_QUANTIDADE ELSE 0 END) ")
        strSQL.Append("                  ) AS QUANTIDADE_SALDO ")
        strSQL.Append("             FROM ( ")

        If _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS Then
            ' Sale-origin rows (CD_ORIGEM = 1). QUANTIDADE_DEVOLVIDA is this note's quantity, and
            ' the billing item's quantity and CD_ID are kept for the balance join below.
            strSQL.Append("SELECT NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE AS QUANTIDADE_DEVOLVIDA, ")
            strSQL.Append("       NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE AS QUANTIDADE_LANCAMENTO_ORIGINAL, ")
            strSQL.Append("       NOTAS_FATURAMENTO_ITENS.CD_ID AS CODIGO_ITEM_LANCAMENTO_ORIGINAL ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS NOTAS_FATURAMENTO_ITENS ")
            strSQL.Append("    ON NOTAS_FATURAMENTO_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 1 ")
            ' Keeps only items whose billing item still has at least one serial not already on a
            ' status-2 return of the same launch. This is the same rule the availability query
            ' applies, so an item with all serials returned counts as nothing.
            strSQL.Append("   AND EXISTS ( ")
            strSQL.Append("           SELECT TOP(1) NUMEROS_SERIE.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("            WHERE NUMEROS_SERIE.CD_LANCAMENTO = NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_MATERIAL = NOTAS_FATURAMENTO_ITENS.CD_MATERIAL ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_ITEM_NF = NOTAS_FATURAMENTO_ITENS.CD_ITEM ")
            strSQL.Append("              AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("                      SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("                        FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("                          ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("                          ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_FATURAMENTO_ITENS NOTAS_FATURAMENTO_ITENS ")
            strSQL.Append("                          ON NOTAS_FATURAMENTO_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("                       WHERE NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("                  ) ")
            strSQL.Append("       ) ")
        End If

        ' The other-notes types also passed the sale check, so this UNION ALL always follows a
        ' first SELECT, as in the availability query.
        If _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS Then
            strSQL.Append(" UNION ALL ")
            strSQL.Append("SELECT NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE AS QUANTIDADE_DEVOLVIDA, ")
            ' The origin quantity and id come from the pointed-to emitted-note item. The balance
            ' join below therefore works the same way for all origins.
            strSQL.Append("       NOTAS_EMITIDAS_ITENS_DEVOLUCAO.NR_QUANTIDADE AS QUANTIDADE_LANCAMENTO_ORIGINAL, ")
            strSQL.Append("       NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ID AS CODIGO_ITEM_LANCAMENTO_ORIGINAL ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS_DEVOLUCAO ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 3 ")
            strSQL.Append("   AND EXISTS ( ")
            strSQL.Append("           SELECT TOP(1) NUMEROS_SERIE.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("            WHERE NUMEROS_SERIE.CD_NOTA = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_NOTA ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_MATERIAL = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_MATERIAL ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_ITEM_NF = NOTAS_EMITIDAS_ITENS_DEVOLUCAO.CD_ITEM ")
            strSQL.Append("              AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("                      SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("                        FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("                          ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("                          ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS_ORIGEM ")
            strSQL.Append("                          ON NOTAS_EMITIDAS_ITENS_ORIGEM.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("                       WHERE NOTAS_EMITIDAS_ITENS_ORIGEM.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("                  ) ")
            strSQL.Append("       ) ")
        ElseIf _tipoDevolucao = TipoDevolucao.DEVOLUCAO_PARCIAL_COMPRA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_COMPRA Then
            strSQL.Append("SELECT NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE AS QUANTIDADE_DEVOLVIDA, ")
            strSQL.Append("       NOTAFISCAL_ENTRADA_ITENS.NR_QUANTIDADE AS QUANTIDADE_LANCAMENTO_ORIGINAL, ")
            strSQL.Append("       NOTAFISCAL_ENTRADA_ITENS.CD_ID AS CODIGO_ITEM_LANCAMENTO_ORIGINAL ")
            strSQL.Append("  FROM dbo.TBL_NOTAS_EMITIDAS_DOCUMENTOS_IMPORTADOS DOCUMENTOS_IMPORTADOS ")
            strSQL.Append("  JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("    ON NOTAS_EMITIDAS_ITENS.CD_NOTA = DOCUMENTOS_IMPORTADOS.CD_NOTA ")
            strSQL.Append("   AND NOTAS_EMITIDAS_ITENS.CD_ITEM = DOCUMENTOS_IMPORTADOS.CD_ITEM ")
            strSQL.Append("  JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS NOTAFISCAL_ENTRADA_ITENS ")
            strSQL.Append("    ON NOTAFISCAL_ENTRADA_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append($"WHERE DOCUMENTOS_IMPORTADOS.CD_NOTA = {_codigoLancamento} ")
            strSQL.Append("   AND DOCUMENTOS_IMPORTADOS.CD_ORIGEM = 5 ")
            strSQL.Append("   AND EXISTS ( ")
            strSQL.Append("           SELECT TOP(1) NUMEROS_SERIE.DS_NR_SERIE ")
            strSQL.Append("             FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE NUMEROS_SERIE ")
            strSQL.Append("            WHERE NUMEROS_SERIE.CD_ENTRADA = NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_MATERIAL = NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL ")
            strSQL.Append("              AND NUMEROS_SERIE.CD_ITEM = NOTAFISCAL_ENTRADA_ITENS.CD_ITEM ")
            strSQL.Append("              AND NUMEROS_SERIE.DS_NR_SERIE NOT IN ( ")
            strSQL.Append("                      SELECT NUMEROS_SERIE_DEVOLVIDOS.DS_NR_SERIE ")
            strSQL.Append("                        FROM dbo.TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE NUMEROS_SERIE_DEVOLVIDOS ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_EMITIDAS_ITENS ")
            strSQL.Append("                          ON NUMEROS_SERIE_DEVOLVIDOS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NUMEROS_SERIE_DEVOLVIDOS.CD_MATERIAL = NOTAS_EMITIDAS_ITENS.CD_MATERIAL ")
            strSQL.Append("                        JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_EMITIDAS ")
            strSQL.Append("                          ON NOTAS_EMITIDAS.CD_NOTA = NOTAS_EMITIDAS_ITENS.CD_NOTA ")
            strSQL.Append("                         AND NOTAS_EMITIDAS.CD_STATUS = 2 ")
            strSQL.Append("                        JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS NOTAFISCAL_ENTRADA_ITENS ")
            strSQL.Append("                          ON NOTAFISCAL_ENTRADA_ITENS.CD_ID = NOTAS_EMITIDAS_ITENS.CD_ID_ITEM_DEVOLUCAO ")
            strSQL.Append("                       WHERE NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA = DOCUMENTOS_IMPORTADOS.CD_LANCAMENTO_ORIGEM ")
            strSQL.Append("                  ) ")
            strSQL.Append("       ) ")
        End If
        strSQL.Append("                  ) AS NOTAS_NUMEROS_SERIE ")
        ' Finds other emitted-note items that return the same origin item. The CD_NOTA <> filter
        ' keeps this note's own quantity out of the balance, so it is compared with, not
        ' subtracted from, the balance.
        strSQL.Append("             LEFT JOIN dbo.TBL_NOTAS_EMITIDAS_ITENS NOTAS_FATURADA_ITENS ")
        strSQL.Append("               ON NOTAS_FATURADA_ITENS.CD_ID_ITEM_DEVOLUCAO = NOTAS_NUMEROS_SERIE.CODIGO_ITEM_LANCAMENTO_ORIGINAL ")
        strSQL.Append($"             AND NOTAS_FATURADA_ITENS.CD_NOTA <> {_codigoLancamento} ")
        strSQL.Append("             LEFT JOIN dbo.TBL_NOTAS_EMITIDAS NOTAS_FATURADA ")
        strSQL.Append("               ON NOTAS_FATURADA.CD_NOTA = NOTAS_FATURADA_ITENS.CD_NOTA ")
        ' Groups per origin item so each gets one balance. The returned and original quantities
        ' are grouping keys only because they are selected unaggregated.
        strSQL.Append("            GROUP BY NOTAS_NUMEROS_SERIE.CODIGO_ITEM_LANCAMENTO_ORIGINAL, ")
        strSQL.Append("                  NOTAS_NUMEROS_SERIE.QUANTIDADE_DEVOLVIDA, ")
        strSQL.Append("                  NOTAS_NUMEROS_SERIE.QUANTIDADE_LANCAMENTO_ORIGINAL ")
        strSQL.Append("       ) AS NOTAS_NUMEROS_SERIE_QUANTIDADES ")

        Try
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives a usable RecordCount for the check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .Open(strSQL.ToString, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            End With

            If Rst.RecordCount > 0 Then
                ' A zero sum means no item of the note has serials left to return.
                If Rst.Fields("QUANTIDADE_DEVOLVIDA").Value = 0 Then
                    Return TipoDevolucaoNumeroSerie.NENHUM
                Else
                    ' Total return types are treated as TOTAL whenever serials exist, without
                    ' comparing against the balance.
                    If _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_COMPRA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA OrElse _tipoDevolucao = TipoDevolucao.DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS Then
                        Return TipoDevolucaoNumeroSerie.TOTAL
                    End If

                    ' Partial types become TOTAL only when the summed returned quantity equals the
                    ' summed balance. For example, a balance of 7 with 7 on this note gives TOTAL,
                    ' and 5 gives PARCIAL. IIf yields an Object, which CInt turns back into the
                    ' enum's value.
                    Return CInt(IIf(Rst.Fields("QUANTIDADE_DEVOLVIDA").Value = Rst.Fields("QUANTIDADE_SALDO").Value, TipoDevolucaoNumeroSerie.TOTAL, TipoDevolucaoNumeroSerie.PARCIAL))
                End If
            End If
        Catch Excecao As Exception
            ' Errors are reported with an empty source name and not rethrown. Execution then falls
            ' through to return NENHUM, so a failed query silently skips the serial step.
            Call Procedures.Trata_Erros($"{Excecao.Message}{Chr(13) & Chr(10)}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
        Finally
            ' State 1 is ADO's open state, so Close is called only when Open succeeded.
            If Rst.State = 1 Then
                Rst.Close()
            End If
            Rst = Nothing
        End Try

        ' Reached when the query failed or produced no row.
        Return TipoDevolucaoNumeroSerie.NENHUM
    End Function
End Class
