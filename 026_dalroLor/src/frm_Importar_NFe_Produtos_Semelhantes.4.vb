' Fills the imported-items grid on this form and searches, per selected row, the stock of a
' material, reading from either import-declaration goods or NFe/NFCe temporary tables. In DI mode
' CarregarGrid builds row objects from listaMercadoriasDI. Otherwise it builds a WHERE filter from
' the user, the chosen keys and the text search, runs the NFe or NFCe query and binds the result.
' Loaded rows are copied into the shared _listaItens, which PesquisaXml then filters in memory by
' description or NCM. Once the grid is bound, PesquisarMaterial runs its queries on a background
' thread and writes to the grids through Invoke.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports System.Text
Imports System.Threading
Imports calviFen.DeclaracaoImportacao.Entities

Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds dgv_NFe from scratch and then triggers PesquisarMaterial for the resulting
    ''' selection; the status bar text brackets the whole load.
    ''' </summary>
    Private Sub CarregarGrid()
        Try
            ' An empty Frm_chamou falls back to frm_nome, so it is never left empty after a load.
            If Frm_chamou = "" Then
                Frm_chamou = frm_nome
            End If

            ' >>> 1. Muito importante. Pode ocorrer que o usuário abra a tela de itens com uma quantidade muito grande de registros
            ' que não está sendo limitada, não está trabalhando com paginação servidor, por exemplo, então o programa fica endoidado
            ' por uns segundos travado... E se o usuário clica no grid, o programa fecha. Utilizando isso há pouca diferença
            ' percebida pelo usuário e torna a utilização do Mivorio mais segura!
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status label repaint before the blocking query below runs on the UI thread.
            Application.DoEvents()
            ' Only the grid's predefined columns are shown; properties with no matching column
            ' (CD_CODBARRA, NumeroAdicao) stay in the bound objects but are not displayed.
            dgv_NFe.AutoGenerateColumns = False

            ' The handler is detached while the grid is rebound, so the intermediate selection
            ' changes do not run it. Any exception before the AddHandler below jumps to the Catch,
            ' which attaches it again.
            RemoveHandler dgv_NFe.SelectionChanged, AddressOf OnDgvNFeSelectionChanged

            ' DI mode reads no database table: each goods item becomes an anonymous row with the
            ' same property names the NFe grid columns bind to.
            If IsDI Then
                ' Import-declaration goods hide the product observation column even though
                ' DS_OBS_PRODUTO is filled from DescricaoComplementar.
                dgv_NFe.Columns("DS_OBS_PRODUTO").Visible = False

                ' Rows are appended to _listaItens as it stands, so the list holds whatever it
                ' held before this call plus these items.
                For Each mercadoriaDi In listaMercadoriasDI
                    ' The linked material starts as the goods code itself, and the CME and
                    ' conversion-unit descriptions start empty.
                    Dim _itens = New With {.CD_ID_NFE = mercadoriaDi.NumeroSequencialItem,
                        .CD_MATERIAL_NFE = mercadoriaDi.Codigo,
                        .DS_MATERIAL_NFE = mercadoriaDi.DescricaoMercadoria,
                        .DS_OBS_PRODUTO = mercadoriaDi.DescricaoComplementar,
                        .CD_MATERIAL_VINCULADO = mercadoriaDi.Codigo,
                        .CD_NCM_NFE = mercadoriaDi.CdNCM,
                        .DS_MATERIAL_VINCULADO = String.Empty,
                        .CD_CME = IIf(mercadoriaDi.CdCME > 0, mercadoriaDi.CdCME, String.Empty),
                        .DS_CME = String.Empty,
                        .BTN_CME = "...",
                        .CD_UNIDADE_CONVERSAO = String.Empty,
                        .DS_UNIDADE_CONVERSAO = String.Empty,
                        .BTN_UNIDADE_CONVERSAO = "...",
                        .BTN_LIMPAR_VINCULADO = "Limpar",
                        .CD_ORIGEM_NFE = 0,
                        .CD_CODBARRA = 0,
                        .NumeroAdicao = mercadoriaDi.NumeroAdicao}
                    _listaItens.Add(_itens)
                Next
                ' The list is bound directly, without a BindingSource, unlike the database branch.
                dgv_NFe.DataSource = _listaItens
            Else
                Dim rowGrid As DataGridViewRow
                Dim Sql As String
                Dim DataSet As DataSet
                Dim bdsGrid As BindingSource
                Dim Titulo As String
                Dim ids As String

                DataSet = New DataSet()
                bdsGrid = New BindingSource()

                ' Base filter keeps only rows with a material code that belong to the current
                ' user, e.g. table TMP_NFE_IMPORTAR_ITENS and user 7 give
                ' "(TMP_NFE_IMPORTAR_ITENS.CD_MATERIAL <> '') AND
                ' (TMP_NFE_IMPORTAR_ITENS.CD_USUARIO = 7)".
                Sql = String.Format("({0}.CD_MATERIAL <> '') AND ({1}.CD_USUARIO = {2})",
                                    TabelaTemporariaItens,
                                    TabelaTemporariaItens,
                                    Codigo_Usuario)

                ' With no selected keys the filter is not restricted by key and covers all of the
                ' user's rows.
                If ChavesNFeSelecionadas IsNot Nothing AndAlso ChavesNFeSelecionadas.Count > 0 Then
                    ' Each key is turned into a quoted SQL literal with inner quotes doubled, e.g.
                    ' keys A1 and B'2 become 'A1','B''2'.
                    Dim listaChaves As String = String.Join(",", ChavesNFeSelecionadas.Select(Function(x) $"'{Convert.ToString(x).Replace("'", "''")}'"))
                    Sql += String.Format(" AND {0}.{1} IN ({2})",
                                         TabelaTemporariaItens,
                                         NomeCampoChave,
                                         listaChaves)
                End If

                ' Blank or whitespace-only search text adds no column condition.
                If Trim(txt_Texto.Text) <> "" Then
                    ' Doubling single quotes keeps the typed text inside the SQL string literal.
                    Dim textoFiltro As String = txt_Texto.Text.Replace("'", "''")

                    ' The index picks the column: 0 description, 1 identification code, 2
                    ' subgroup, 3 group, 4 brand, 5 barcode, 6 smart code, 7 material code; any
                    ' other index adds nothing.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0 'Descrição do Material
                            ' Here method index 1 means prefix match ('text%') and any other index
                            ' means contains ('%text%'), e.g. "PARAF" at index 1 matches "PARAFUSO
                            ' M6" but not "KIT PARAFUSO".
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.DS_MATERIAL Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.DS_MATERIAL Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 1 'Código de Identicação
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.CD_IDENTIFICACAO Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.CD_IDENTIFICACAO Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 2 'Sub-Grupo
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.DS_SUBGRUPO Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.DS_SUBGRUPO Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 3 'Grupo
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.DS_GRUPO Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.DS_GRUPO Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 4 'Marca
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.DS_MARCA Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.DS_MARCA Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 5 'Codigo de Barras
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.CD_CODBARRA Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.CD_CODBARRA Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 6 'Codigo Inteligente
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.CD_INTELIGENTE Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.CD_INTELIGENTE Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case 7 'Código do Material
                            If cmb_Metodo.SelectedIndex = 1 Then
                                Sql = String.Format("{0} AND ({1}.CD_MATERIAL Like '{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            Else
                                Sql = String.Format("{0} AND ({1}.CD_MATERIAL Like '%{2}%')", Sql, TabelaTemporariaItens, textoFiltro)
                            End If
                        Case Else
                    End Select
                End If

                ' The prefix method passes the filter through Monta_Filtro_Like, and every filter
                ' then goes through Filtro_Binding_Source_Pesquisa before the query is built.
                If cmb_Metodo.SelectedIndex = 1 Then
                    Sql = Monta_Filtro_Like(Sql, txt_Texto)
                End If

                Sql = Filtro_Binding_Source_Pesquisa(Sql)

                If isNfce Then
                    ObterSqlGrid(ativaServico, Sql)
                Else
                    ObterSqlGridNfce(Sql)
                End If

                'Modificação implementada para que a atualização dos itens seja mais rápída, uma vez que a atualização vai ocorrer na Thread do Realizar Match
                Loading_Inicia(False)

                If Not isNfce Then
                    ' The NFe query reads TMP_NFE_IMPORTAR_ITENS and fills a DataSet table with
                    ' that same name, which the next two lines look up.
                    Set_Data_Pesquisa(ObterSqlGrid(ativaServico, Sql), DataSet, "TMP_NFE_IMPORTAR_ITENS", 0)
                    bdsGrid.DataSource = DataSet
                    bdsGrid.DataMember = DataSet.Tables("TMP_NFE_IMPORTAR_ITENS").TableName
                Else
                    ' The filter was written against NFe names, so it is renamed for the NFCe
                    ' table, e.g. "TMP_NFE_IMPORTAR_ITENS.NR_CHAVE_NFE IN ('A1')" becomes
                    ' "TMP_NFCE_IMPORTAR_ITENS.NR_CHAVE_NFCE IN ('A1')".
                    Sql = Sql.Replace("TMP_NFE_IMPORTAR_ITENS", "TMP_NFCE_IMPORTAR_ITENS").Replace("NR_CHAVE_NFE", "NR_CHAVE_NFCE")
                    Set_Data_Pesquisa(ObterSqlGridNfce(Sql), DataSet, "TMP_NFCE_IMPORTAR_ITENS", 0)
                    bdsGrid.DataSource = DataSet
                    bdsGrid.DataMember = DataSet.Tables("TMP_NFCE_IMPORTAR_ITENS").TableName
                End If

                ' The final DataMember comes from TabelaTemporariaItens. DataSet.Tables returns
                ' Nothing for an unknown name, so a table name that was not filled just above
                ' makes .TableName throw and sends control to the Catch.
                bdsGrid.DataSource = DataSet
                bdsGrid.DataMember = DataSet.Tables(String.Format("{0}", TabelaTemporariaItens)).TableName

                dgv_NFe.DataSource = bdsGrid

                ' An empty result only shows a message. A non-empty one copies the rows into
                ' _listaItens so the in-memory XML search can work on them.
                If dgv_NFe.RowCount = 0 Then
                    MsgBox(String.Format("Nenhum Registro Localizado.{0}Verifique seus Critérios de Pesquisa.",
                                         Chr(13)),
                           vbInformation + vbOKOnly,
                           My.Application.Info.Title)
                Else
                    BuscarListaGridXml()
                    dgv_NFe.Focus()
                End If

                Loading_Fim(False)
                Sql = String.Empty
                Titulo = String.Empty
            End If

            ' Attached only after binding, so the handler sees the settled selection rather than
            ' the intermediate ones.
            AddHandler dgv_NFe.SelectionChanged, AddressOf OnDgvNFeSelectionChanged

            ' Called directly because the selection change caused by the rebinding happened while
            ' the handler was detached.
            PesquisarMaterial()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Removing first keeps a single subscription: if the exception came after the
            ' AddHandler above, a plain AddHandler would attach the handler twice. Removing a
            ' handler that is not attached does nothing.
            RemoveHandler dgv_NFe.SelectionChanged, AddressOf OnDgvNFeSelectionChanged
            AddHandler dgv_NFe.SelectionChanged, AddressOf OnDgvNFeSelectionChanged
            ' The loading indicator is closed here as well, so a failed load does not leave it
            ' open.
            Loading_Fim(False)
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      Chr(13) & Chr(10),
                                      Reflection.MethodBase.GetCurrentMethod().Name),
                        Me.Name,
                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the NFe items query around a caller-supplied condition. The column aliases are the
    ''' DataPropertyNames the grid binds to.
    ''' </summary>
    Private Function ObterSqlGrid(ativaServico As Boolean, filtro As String) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_ID,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_MATERIAL,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.DS_MATERIAL,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_MATERIAL_VINCULADO,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_NCM AS CD_NCM_NFE,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.DS_OBS_PRODUTO,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_CME,")
        sql.AppendLine("    '...' AS BTN_CME,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_UNIDADE_CONVERSAO,")
        sql.AppendLine("    '...' AS BTN_UNIDADE_CONVERSAO,")
        sql.AppendLine("    'Limpar' AS BTN_LIMPAR_VINCULADO,")
        sql.AppendLine("    TMP_NFE_IMPORTAR_ITENS.CD_ORIGEM,")
        ' With ativaServico set, a constant CD_ORIGEM_NFE column of 0 is appended; otherwise that
        ' column is absent from the result.
        sql.AppendLine($"    TMP_NFE_IMPORTAR_ITENS.CD_CODBARRA{If(ativaServico, ", 0 AS CD_ORIGEM_NFE", "")}")
        sql.AppendLine("FROM")
        sql.AppendLine("    DBO.TMP_NFE_IMPORTAR_ITENS")
        sql.AppendLine("WHERE")
        ' The filter is inserted verbatim after WHERE, so it must be a complete, non-empty boolean
        ' condition.
        sql.AppendLine(filtro)
        sql.AppendLine("ORDER BY")
        ' The sort order follows another form's combo: index 0 sorts ascending by item number, any
        ' other index sorts descending.
        sql.AppendLine($"    TMP_NFE_IMPORTAR_ITENS.CD_ITEM {If(frm_Importar_NFe_NotaFiscal_Entrada.cmbOrdenacaoXml.SelectedIndex = 0, "ASC", "DESC")}")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Mirrors the NFe query's column list so the same grid columns bind. Columns missing from the
    ''' NFCe table come back as NULL, and the barcode is read from CD_CODBARRA_XML.
    ''' </summary>
    Private Function ObterSqlGridNfce(filtro As String) As String
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_ID,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_MATERIAL,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.DS_MATERIAL,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_MATERIAL_VINCULADO,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_NCM AS CD_NCM_NFE,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.DS_OBS_PRODUTO,")
        sql.AppendLine("    NULL AS CD_CME,")
        sql.AppendLine("    '...' AS BTN_CME,")
        sql.AppendLine("    NULL AS CD_UNIDADE_CONVERSAO,")
        sql.AppendLine("    '...' AS BTN_UNIDADE_CONVERSAO,")
        sql.AppendLine("    'Limpar' AS BTN_LIMPAR_VINCULADO,")
        sql.AppendLine("    NULL AS CD_ORIGEM,")
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_CODBARRA_XML AS CD_CODBARRA")
        sql.AppendLine("FROM")
        sql.AppendLine("    DBO.TMP_NFCE_IMPORTAR_ITENS")
        sql.AppendLine("WHERE")
        sql.AppendLine(filtro)
        sql.AppendLine("ORDER BY")
        ' Unlike the NFe query, the NFCe list is always in ascending item order.
        sql.AppendLine("    TMP_NFCE_IMPORTAR_ITENS.CD_ITEM ASC")

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Snapshots every grid row into an anonymous object keyed by cell name. Each named column must
    ''' exist in dgv_NFe, or the Cells indexer throws.
    ''' </summary>
    Private Sub BuscarListaGridXml()
        ' Rows are appended to _listaItens, which PesquisaXml later filters by the late-bound
        ' DS_MATERIAL_NFE and CD_NCM_NFE properties.
        _listaItens.AddRange(dgv_NFe.Rows.Cast(Of DataGridViewRow).
                    Select(Function(row) New With {
                            .CD_ID_NFE = row.Cells("CD_ID_NFE").Value,
                            .CD_MATERIAL_NFE = row.Cells("CD_MATERIAL_NFE").Value,
                            .DS_MATERIAL_NFE = row.Cells("DS_MATERIAL_NFE").Value,
                            .CD_MATERIAL_VINCULADO = row.Cells("CD_MATERIAL_VINCULADO").Value,
                            .CD_NCM_NFE = row.Cells("CD_NCM_NFE").Value,
                            .DS_OBS_PRODUTO = row.Cells("DS_OBS_PRODUTO").Value,
                            .CD_CME = row.Cells("CD_CME").Value,
                            .DS_CME = row.Cells("DS_CME").Value,
                            .BTN_CME = row.Cells("BTN_CME").Value,
                            .CD_UNIDADE_CONVERSAO = row.Cells("CD_UNIDADE_CONVERSAO").Value,
                            .DS_UNIDADE_CONVERSAO = row.Cells("DS_UNIDADE_CONVERSAO").Value,
                            .BTN_UNIDADE_CONVERSAO = row.Cells("BTN_UNIDADE_CONVERSAO").Value,
                            .BTN_LIMPAR_VINCULADO = row.Cells("BTN_LIMPAR_VINCULADO").Value,
                            .CD_ORIGEM_NFE = row.Cells("CD_ORIGEM_NFE").Value
                    }).ToList())
    End Sub

    ''' <summary>
    ''' Filters the in-memory _listaItens without touching the database, binding a new list so
    ''' _listaItens itself stays intact.
    ''' </summary>
    Private Sub PesquisaXml()
        Dim listaFiltro As List(Of Object)
        Dim listaGrid As List(Of Object)
        Dim filtro As List(Of Object)

        Try
            ' Blank search text restores the full list, which is how a cleared search box shows
            ' every row again.
            If Trim(txtXml.Text) = "" Then
                dgv_NFe.DataSource = _listaItens
                Exit Sub
            End If

            listaGrid = New List(Of Object)

            ' Each item is tested on its own, and FiltrarGridXml returns zero or one element for
            ' it, so the grid keeps the original order.
            For Each xmlGrid In _listaItens
                filtro = FiltrarGridXml(cmbCampoXml.SelectedIndex, cmbMetodoXml.SelectedIndex, xmlGrid)
                If Not IsNothing(filtro) Then
                    listaGrid.AddRange(filtro)
                End If
            Next

            ' Binding a fresh List(Of Object) replaces the grid's source. An empty result shows an
            ' empty grid, with no message.
            dgv_NFe.DataSource = listaGrid
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      Chr(13) & Chr(10),
                                      Reflection.MethodBase.GetCurrentMethod().Name),
                        Me.Name,
                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' linha is typed Object, so members such as DS_MATERIAL_NFE are resolved at run time. A row
    ''' without that member throws, and PesquisaXml's Catch receives the exception.
    ''' </summary>
    Private Function FiltrarGridXml(campo As Integer, metodo As Integer,
                                    linha As Object) As List(Of Object)

        ' Campo 0 tests the description and 1 tests the NCM; any other value falls through and
        ' returns the empty list.
        Dim resultado = New List(Of Object)

        Select Case campo
            Case 0
                ' Metodo 0 is a prefix test against the upper-cased text, but the stored value is
                ' compared as it is, e.g. typing "cabo" matches "CABO USB" and not "Cabo USB".
                If metodo = 0 Then
                    If linha.DS_MATERIAL_NFE.StartsWith(txtXml.Text.ToUpper()) Then
                        resultado.Add(linha)
                    End If
                Else
                    ' This adds the row once when it contains any of the words, so "CABO USB"
                    ' against a row holding both words returns that row a single time and it
                    ' shows once in the grid.
                    resultado.AddRange(ObterLinhaContendoPalavras(txtXml.Text.ToUpper(), linha, campo))
                End If
            Case 1
                If metodo = 0 Then
                    ' The NCM is stringified before the prefix test, e.g. "8544" matches 85444200.
                    If linha.CD_NCM_NFE.ToString().StartsWith(txtXml.Text.ToUpper()) Then
                        resultado.Add(linha)
                    End If
                Else
                    resultado.AddRange(ObterLinhaContendoPalavras(txtXml.Text.ToUpper(), linha, campo))
                End If
        End Select

        Return resultado
    End Function

    ''' <summary>
    ''' Returns a one-element list when any space-separated word occurs in the chosen field, and an
    ''' empty list otherwise.
    ''' </summary>
    Private Function ObterLinhaContendoPalavras(ByVal texto As String, ByVal linha As Object,
                                                ByVal campo As Integer) As List(Of Object)


        ' The split is on single spaces, so "CABO  USB" (two spaces) yields an empty word.
        ' Contains("") is true for every string, so such text matches every row.
        Dim palavras = texto.Split(" "c).ToList()
        Dim linhas = New List(Of Object)
        Dim achou = False

        palavras.ForEach(Sub(palavra)
                             ' achou is reset for each word; the result depends only on whether
                             ' some word matched, not on all of them.
                             achou = False

                             Select Case campo
                                 Case 0
                                     If linha.DS_MATERIAL_NFE.Contains(palavra) Then
                                         achou = True
                                     Else
                                         achou = False
                                     End If
                                 Case 1
                                     If linha.CD_NCM_NFE.ToString().Contains(palavra) Then
                                         achou = True
                                     Else
                                         achou = False
                                     End If
                             End Select

                             ' Contains checks reference equality of the same object, so the row
                             ' is added once however many words match.
                             If achou AndAlso Not linhas.Contains(linha) Then
                                 linhas.Add(linha)
                             End If
                         End Sub)

        Return linhas

    End Function

    ''' <summary>
    ''' Loads stock data for the single selected item: it validates the selection and builds a text
    ''' condition, then runs the stock procedure and the branch-stock service on a background
    ''' thread.
    ''' </summary>
    Private Sub PesquisarMaterial()
        Try
            ' Zero or several selected rows do nothing, so CurrentRow below refers to the one
            ' selected item.
            If dgv_NFe.SelectedRows.Count <> 1 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
            Application.DoEvents()

            Dim dsCondicao As String = ""
            Dim sbCondicao = New StringBuilder()

            If txt_Texto.Text.Trim() <> "" Then
                ' Here the case is chosen by the combo's displayed text rather than its index, and
                ' method index 0 means prefix while any other means contains. A null SelectedItem
                ' matches no case.
                Dim textoFiltro As String = txt_Texto.Text.Replace("'", "''")
                'FiltraMaterial
                Select Case cmb_Campos.SelectedItem?.ToString()
                    Case "SERVIÇO"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(DS_MATERIAL Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(DS_MATERIAL Like '%{textoFiltro}%')")
                        End If
                    Case "MATERIAL"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(DS_MATERIAL Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(DS_MATERIAL Like '%{textoFiltro}%')")
                        End If
                    Case "CÓDIGO DE IDENTIFICAÇÃO"
                        Dim blnPesquisaExpCod As Boolean = False
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(CD_IDENTIFICACAO Like '{textoFiltro}%')")
                            blnPesquisaExpCod = False
                        Else
                            sbCondicao.AppendLine($"(CD_IDENTIFICACAO Like '%{textoFiltro}%')")
                            blnPesquisaExpCod = True
                        End If
                        ' When the flag is set, the Funcoes condition is appended from the raw,
                        ' unescaped text, with the contains method passed as True.
                        If isPesquisaCodIdentificacaoVinculado Then sbCondicao.AppendLine(Funcoes.Get_Materiais_Codigo_Identificacao(txt_Texto.Text, True, blnPesquisaExpCod))
                    Case "SUB-GRUPO"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(DS_SUBGRUPO Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(DS_SUBGRUPO Like '%{textoFiltro}%')")
                        End If
                    Case "GRUPO"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(DS_GRUPO Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(DS_GRUPO Like '%{textoFiltro}%')")
                        End If
                    Case "MARCA"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(DS_MARCA Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(DS_MARCA Like '%{textoFiltro}%')")
                        End If
                    Case "CÓDIGO DE BARRAS"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(CD_CODBARRA Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(CD_CODBARRA Like '%{textoFiltro}%')")
                        End If
                    Case "CÓDIGO INTELIGENTE"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(CD_INTELIGENTE Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(CD_INTELIGENTE Like '%{textoFiltro}%')")
                        End If
                    Case "CÓDIGO SERVIÇO"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(CD_MATERIAL Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(CD_MATERIAL Like '%{textoFiltro}%')")
                        End If
                    Case "CÓDIGO MATERIAL"
                        If cmb_Metodo.SelectedIndex = 0 Then
                            sbCondicao.AppendLine($"(CD_MATERIAL Like '{textoFiltro}%')")
                        Else
                            sbCondicao.AppendLine($"(CD_MATERIAL Like '%{textoFiltro}%')")
                        End If
                End Select
            Else
                ' With no search text, a non-service search uses the current row's description
                ' (quotes doubled); a service search uses the always-true "0=0".
                If Not ativaServico Then
                    sbCondicao.AppendLine($"(DS_MATERIAL LIKE '%{Convert.ToString(dgv_NFe.CurrentRow.Cells("DS_MATERIAL_NFE").Value).Replace("'", "''")}%')")
                Else
                    sbCondicao.AppendLine("0=0")
                End If
            End If

            dsEstoqueFiliais = New DataSet
            dsEstoqueFiliais.Clear()

            ' Grid values are read here on the UI thread and captured by the lambda, because the
            ' worker thread must not touch controls directly.
            Dim cd_mercadoria = dgv_NFe.CurrentRow.Cells("CD_MATERIAL_NFE").Value
            ' The cell value is converted implicitly to Integer; a null or non-numeric value
            ' throws before the thread starts and lands in the Catch.
            Dim cdNotaGrid As Integer = dgv_Notas.CurrentRow.Cells("CD_NOTA_COMPRA").Value
            ' The Try only covers building and starting the thread. Exceptions raised inside this
            ' lambda are not caught by it.
            Dim threadPesquisaMaterial = New Thread(Sub()
                                                        Dim repositorioGenerico = New Repositorio.RepositorioGenerico With {.ConnectionString = My.Settings.MIVORIO}
                                                        Dim lstItensNota As New List(Of Faturamento.ItemNotaCompra)
                                                        Dim lstTodosItens As New List(Of Faturamento.ItemNotaCompra)
                                                        For Each itemNota In lstItensNota
                                                            If itemNota.NotaCompra.CdNotaCompra = cdNotaGrid Then
                                                                lstTodosItens.Add(itemNota)
                                                            End If
                                                        Next

                                                        lstItensNota = lstTodosItens

                                                        ' Runs the stock procedure with the parameters in
                                                        ' this order: service flag, material code, item
                                                        ' count. The first result table feeds the naturezas
                                                        ' grid and the second the stock grid.
                                                        ds_Estoque = repositorioGenerico.ExecuteDataSet("PEDIDO_PESQUISA_ESTOQUE_ITEM_NF_ENTRADAS", New List(Of Object) From {ativaServico, cd_mercadoria, lstItensNota.Count})
                                                        ' Invoke marshals the grid updates to the UI thread
                                                        ' and blocks the worker until they finish.
                                                        Me.Invoke(New MethodInvoker(Sub()
                                                        dgv_Naturezas.DataSource = ds_Estoque.Tables(0)

                                                        Dim DT_ESTOQUES As New DataTable
                                                        DT_ESTOQUES = ds_Estoque.Tables(1)

                                                        ' Exactly one stock row shows the stock group; zero
                                                        ' or several rows show the naturezas group and
                                                        ' unbind the stock grid.
                                                        If DT_ESTOQUES.Rows.Count = 1 Then
                                                            grb_Naturezas.Visible = False
                                                            grb_Estoque.Visible = True
                                                            dgv_Estoque.DataSource = DT_ESTOQUES
                                                        Else
                                                            grb_Naturezas.Visible = True
                                                            dgv_Estoque.DataSource = Nothing
                                                            grb_Estoque.Visible = False
                                                        End If
                                                        End Sub))

                                                        ' The branch-stock service is queried with a
                                                        ' single-item list, after the procedure results are
                                                        ' already on screen.
                                                        Dim estoqueFiliais As STipo.ConsultaEstoqueFiliaisRetorno = Servicos.EstoqueFiliais.ConsultaEstoqueFiliais(New List(Of Integer) From {cd_mercadoria})

                                                        ' The branch grid is rebuilt only for status 1 with
                                                        ' at least one material that has branches. Otherwise
                                                        ' it keeps the rows from the previous selection.
                                                        If estoqueFiliais.StatusProcessamento.CodigoStatus = 1 AndAlso
                                                       estoqueFiliais.Materiais IsNot Nothing AndAlso
                                                       estoqueFiliais.Materiais.Count > 0 AndAlso
                                                       estoqueFiliais.Materiais.First.Filiais.Count > 0 Then

                                                            Me.Invoke(New MethodInvoker(Sub()
                                                            dgwEstoqueFiliais.Rows.Clear()
                                                            For Each filial As STipo.FilialEstoque In estoqueFiliais.Materiais.First.Filiais
                                                                ' Stock is formatted with two decimals and cost with
                                                                ' four, e.g. 12.5 and 3.2 become "12.50" and
                                                                ' "3.2000", with separators from the current
                                                                ' culture.
                                                                dgwEstoqueFiliais.Rows.Add(filial.CodigoFilial,
                                                                                   filial.CodigoErpFilial,
                                                                                   filial.Estoque.ToString("n2"),
                                                                                   filial.PrecoCusto.ToString("n4"))
                                                            Next
                                                            End Sub))
                                                        End If
                                                    End Sub) With {.IsBackground = True}
            ' A background thread does not keep the process alive after the forms close.
            threadPesquisaMaterial.Start()
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                       ex.Message,
                       Chr(13) & Chr(10),
                       Reflection.MethodBase.GetCurrentMethod().Name),
                        Me.Name,
                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the saved column visibility for both grids from stored search configurations. Saved
    ''' entries whose column no longer exists in the grid are deleted.
    ''' </summary>
    Private Sub HabilitarDesabilitarCamposGrid()
        ' The filter selects the configurations saved for this form name and the dgv_Produtos
        ' grid.
        Dim allColunaDgvProdutos = _notaCompraRepositorio.ObterConfiguracoesPesquisa("DS_FORM_PESQUISA = 'frm_Importar_NFe_Produtos_Semelhantes' AND DS_NOME_GRID = 'dgv_Produtos'")

        For Each coluna In allColunaDgvProdutos
            If dgv_Produtos.Columns(coluna.DescricaoColuna) IsNot Nothing Then
                dgv_Produtos.Columns(coluna.DescricaoColuna).Visible = coluna.Visivel
            Else
                ' A configuration naming a missing column is removed, so later loads no longer
                ' return it.
                _notaCompraRepositorio.ExcluirEntidade(Of Faturamento.NotaCompra.ConfiguracaoPesquisa)(coluna)
            End If
        Next

        ' Same pass for dgv_NFe, run after dgv_Produtos.
        Dim allColunaDgvNfe = _notaCompraRepositorio.ObterConfiguracoesPesquisa("DS_FORM_PESQUISA = 'frm_Importar_NFe_Produtos_Semelhantes' AND DS_NOME_GRID = 'dgv_NFe'")

        For Each coluna In allColunaDgvNfe
            If dgv_NFe.Columns(coluna.DescricaoColuna) IsNot Nothing Then
                dgv_NFe.Columns(coluna.DescricaoColuna).Visible = coluna.Visivel
            Else
                _notaCompraRepositorio.ExcluirEntidade(Of Faturamento.NotaCompra.ConfiguracaoPesquisa)(coluna)
            End If
        Next
    End Sub

End Class
