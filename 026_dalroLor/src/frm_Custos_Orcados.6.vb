' Fills the shared work table DBO.TMP_CUSTOS with cost and revenue rows for a date range, then
' rolls them up by cost-centre classification before passing control to Custos_Orcados. Custos
' validates the two date boxes and reads three configuration datasets. It turns the date range and
' the optional company, branch and cost-centre boxes into two SQL filter strings, clears the
' user's old rows, and copies rows from the DBO.SRE_CUSTOS_* views that the branch's apportionment
' regime selects. Every statement runs on the shared ADODB connection CnBanco and stamps or
' filters by Codigo_Usuario, so each user works only on their own rows. Codigos_Filtro cleans the
' semicolon-separated code lists that are spliced into the SQL, and the filter description is left
' in Ds_Filtro_Relatorio for other members.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports ADODB

Partial Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the whole report build in one pass on the UI thread, in this order: validation,
    ''' configuration reads, filter construction, deletion and reinsertion of this user's TMP_CUSTOS
    ''' rows, classification totals, then Custos_Orcados. The order matters because the totals
    ''' UPDATE reads only rows that have already been inserted, and Custos_Orcados runs only after
    ''' both steps. Any exception from any step lands in the single Catch, so later steps are
    ''' skipped.
    ''' </summary>
    Private Sub Custos()

        Try

            ' Before each long step the status label is set and DoEvents is pumped, so the main
            ' form repaints while the synchronous database calls block the thread. The same
            ' pattern repeats before every INSERT below.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros." : Application.DoEvents()

            ' The two date boxes are checked independently. An invalid start and an invalid end
            ' therefore each get their own error marker in the same pass, rather than validation
            ' stopping at the first.
            If Not IsDate(txt_DtInicio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFim.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order comparison runs only when both texts parse as dates, because CDate on
            ' non-date text would throw before any marker could be shown. When the end is earlier
            ' than the start, the marker goes on txt_DtInicio, not txt_DtFim. Equal dates pass.
            If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                If CDate(txt_DtFim.Text) < CDate(txt_DtInicio.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The result of Verifica_ErrorProvider for this form and the shared ErrorProvider
            ' decides whether to go on. When it returns True, the user sees the warning, focus is
            ' handed to Seta_Foco_Erro, and the method leaves before Loading_Inicia, so this path
            ' has no loading state to undo.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Loading_Inicia is reached only after validation passes. Both later normal exits, the
            ' Case 0 branch and the end of the method, call Loading_Fim with the same False
            ' argument.
            Loading_Inicia(False)

            ' This flag from the requisition configuration picks the column that receives the
            ' requisition exit rows. False sends SRE_CUSTOS_REQUISICAO values to VL_ENTRADA and
            ' True sends them to VL_SAIDA. It stays False when the configuration dataset has no
            ' table or no row.
            Dim _Metodo_Custo_Saidas As Boolean = False
            Dim _ConfiguracaoDs = New DataSet
            _ConfiguracaoDs = Get_Configuracoes_Requisicao()
            ' The New DataSet created above is replaced at once by the result of
            ' Get_Configuracoes_Requisicao. The nested checks guard against an empty result, and
            ' only the first row of the first table is ever read.
            If _ConfiguracaoDs.Tables.Count > 0 Then
                If _ConfiguracaoDs.Tables(0).Rows.Count > 0 Then
                    ' The column value is turned into text, and this assignment then relies on the
                    ' implicit conversion to Boolean. Text such as True or False is accepted, and
                    ' so is a number, where any non-zero value means True. Text that cannot be
                    ' converted throws and goes to the Catch.
                    _Metodo_Custo_Saidas = _ConfiguracaoDs.Tables(0).Rows(0).Item("X_METODO_CUSTO_OPERACOES_SAIDA").ToString()
                End If
            End If

            ' This flag from the financial configuration matters only in regime 3. There it swaps
            ' the whole-title payable and receivable views for their per-instalment views, and it
            ' switches the closing baixa inserts from the posting-date filter to the payment-date
            ' filter. Regimes 1 and 2 never read it.
            Dim _Desdobrar_Custos_Parcelas As Boolean = False
            Dim _ConfiguracaoFinanceiraDs = New DataSet
            _ConfiguracaoFinanceiraDs = Get_Configuracoes_Financeiras()
            If _ConfiguracaoFinanceiraDs.Tables.Count > 0 Then
                If _ConfiguracaoFinanceiraDs.Tables(0).Rows.Count > 0 Then
                    ' Uses the same text-to-Boolean conversion as the requisition flag. A missing
                    ' table or row leaves the flag False.
                    _Desdobrar_Custos_Parcelas = _ConfiguracaoFinanceiraDs.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString()
                End If
            End If

            Dim Where_Lancamento As String = ""
            Dim Where_Pagamento As String = ""
            ' Ds_Filtro_Relatorio is not a local. It is cleared here so a previous run's filter
            ' description does not carry over, and each optional filter below appends its own
            ' fragment to it.
            Ds_Filtro_Relatorio = ""


            ' Both filters start with the same always-true condition, so every later clause can be
            ' appended with a leading AND without checking whether it is the first.
            ' Where_Lancamento filters by DT_LANCAMENTO and is used by nearly every insert.
            ' Where_Pagamento filters by DT_PAGAMENTO and is used only by the two regime-3 baixa
            ' inserts when instalment splitting is on.
            Where_Lancamento = "(CD_LANCAMENTO > 0)"
            Where_Pagamento = "(CD_LANCAMENTO > 0)"

            ' Format writes both dates with an explicit yyyy-MM-dd pattern, so the text sent does
            ' not follow the PC's regional date settings, and CONVERT with style 102 reads it year
            ' first. BETWEEN includes both bounds, and neither bound carries a time part.
            Where_Lancamento = Where_Lancamento & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            ' Applies the same range to DT_PAGAMENTO. The two strings differ only in this column
            ' name, and every optional filter below is appended to both identically so they stay
            ' in step.
            Where_Pagamento = Where_Pagamento & " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"

            ' Each optional filter is added only when its box has non-blank text. The box's
            ' semicolon-separated list goes through Codigos_Filtro, and each separator becomes an
            ' OR on the same column; for example "3; 7" becomes (CD_EMPRESA = 3 OR CD_EMPRESA =
            ' 7). The parentheses keep the ORs from mixing with the surrounding ANDs.
            If Trim(txt_Empresa.Text) <> "" Then
                ' If no entry in the box parses as a number, Codigos_Filtro returns NULL and the
                ' clause reads (CD_EMPRESA = NULL). Under SQL Server's default ANSI_NULLS
                ' behaviour this matches no rows, so the report comes out empty rather than
                ' unfiltered.
                Where_Lancamento = Where_Lancamento & " AND (CD_EMPRESA = " & Replace(Codigos_Filtro(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                Where_Pagamento = Where_Pagamento & " AND (CD_EMPRESA = " & Replace(Codigos_Filtro(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                ' The description keeps the raw box text, not the cleaned list, followed by the
                ' label's text. Each fragment opens with a quote, Chr(13) and a reopening quote,
                ' so when the accumulated string is placed inside a quoted expression each filter
                ' lands on its own line.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & txt_Empresa.Text & " - " & lbl_Empresa.Text
            End If

            ' The branch filter is built the same way on CD_FILIAL. When a company filter is also
            ' present, both must hold, because the groups are joined with AND.
            If Trim(txt_Filial.Text) <> "" Then
                Where_Lancamento = Where_Lancamento & " AND (CD_FILIAL = " & Replace(Codigos_Filtro(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                Where_Pagamento = Where_Pagamento & " AND (CD_FILIAL = " & Replace(Codigos_Filtro(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & txt_Filial.Text & " - " & lbl_Filial.Text
            End If

            ' The cost-centre filter follows the same pattern on CD_CENTRO_CUSTO. It limits which
            ' rows are copied into TMP_CUSTOS, so the classification totals computed later cover
            ' only the selected cost centres.
            If Trim(txt_Centro_Custo.Text) <> "" Then
                Where_Lancamento = Where_Lancamento & " AND (CD_CENTRO_CUSTO = " & Replace(Codigos_Filtro(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & ")"
                Where_Pagamento = Where_Pagamento & " AND (CD_CENTRO_CUSTO = " & Replace(Codigos_Filtro(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Centro de Custo: " & txt_Centro_Custo.Text & " - " & lbl_Centro_Custo.Text
            End If


            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias." : Application.DoEvents()
            ' Only this user's rows are removed, so other users keep theirs. The delete must come
            ' before the inserts, because every insert appends; without it a second run would
            ' double every total. It also runs before the regime check, so even when the regime
            ' stops the report, this user's old rows are already gone.
            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' The regime is read from the branch configuration and defaults to 0 when the dataset
            ' has no table or no row, which leads to the Case 0 exit. A value outside 0 to 3
            ' matches no Case, inserts nothing, and continues to the totals with an empty table.
            Dim Nr_Regime_Apuracao As Integer
            Dim ConfiguracaoFilialDS = New DataSet
            ConfiguracaoFilialDS = Get_Configuracoes_Filial()
            If ConfiguracaoFilialDS.Tables.Count > 0 Then
                If ConfiguracaoFilialDS.Tables(0).Rows.Count > 0 Then
                    ' The text is converted to Integer implicitly, so a non-numeric value throws
                    ' into the Catch.
                    Nr_Regime_Apuracao = ConfiguracaoFilialDS.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString()
                End If
            End If

            ' The regime picks the source views. Regime 1 copies the fiscal documents, the
            ' whole-title financial views and the operational sources. Regime 2 copies only
            ' baixas, daily postings, transfers and accounting entries. Regime 3 copies what
            ' regime 1 does plus the baixas, with the financial part shaped by
            ' _Desdobrar_Custos_Parcelas. Each insert sets CD_USUARIO and a DS_ORIGEM tag and maps
            ' VL_CUSTO to either VL_ENTRADA or VL_SAIDA.
            Select Case Nr_Regime_Apuracao
                Case 0
                    ' Regime 0 stops here with a warning. Loading_Fim is called first because
                    ' Loading_Inicia has already run. This user's TMP_CUSTOS rows were deleted
                    ' above and nothing is inserted, and neither the totals loop nor
                    ' Custos_Orcados is reached.
                    MsgBox("Filial Configurada para não Usar Desdobramento de Custos!" & vbCrLf & "Relatório não poderá ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Loading_Fim(False)
                    Exit Sub

                ' In regime 1 every source is filtered by Where_Lancamento. The first insert
                ' copies the entry-invoice view into VL_SAIDA under the tag NFE. The entry-invoice
                ' items view further down reuses the same tag, so the tag alone does not show
                ' which of the two views a row came from.
                Case 1
                    'CUSTO REAL E PARCIAL
                    'APURACAO POR DOCUMENTOS FISCAIS (BASE XMLs)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Entrada." : Application.DoEvents()
                    'NOTAS DE ENTRADA / FATURAMENTO [NOTAS A ANALISAR] COMPRAS POR NOTAS (PAGAMENTO/VENCIMENTO)
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & Where_Lancamento & ")")

                    'NOTAS DE VENDA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda." : Application.DoEvents()
                    ' Sales-invoice rows are split by the sign of VL_CUSTO, and this insert takes
                    ' only positive values into VL_ENTRADA. Rows whose VL_CUSTO is zero are taken
                    ' by neither this insert nor the next one.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Where_Lancamento & ") AND (VL_CUSTO > 0)")


                    'RETENCOES DE SERVIÇOS NA NOTA DE VENDA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda [Retenções]." : Application.DoEvents()
                    ' Negative sales-invoice values go to VL_SAIDA with the sign flipped, so both
                    ' columns hold positive amounts: a VL_CUSTO of -30 becomes VL_SAIDA 30. Both
                    ' halves keep the tag NFV, so retention rows are told apart by their column,
                    ' not their tag.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA,      DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO * -1, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Where_Lancamento & ") AND (VL_CUSTO < 0)")

                    'FINANCEIRO
                    'TITULOS A PAGAR
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar." : Application.DoEvents()
                    ' Whole payable titles go to VL_SAIDA under CP, and their receivable
                    ' counterparts go to VL_ENTRADA under CR. In this regime only the whole-title
                    ' views are read; the instalment and baixa views are not.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR WHERE (" & Where_Lancamento & ")")

                    'TITULOS A RECEBER
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CR',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER WHERE (" & Where_Lancamento & ")")

                    'LANCAMENTOS DIÁRIOS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas." : Application.DoEvents()
                    ' Daily postings come from two views: the exit view fills VL_SAIDA under CDS
                    ' and the entry view fills VL_ENTRADA under CDE. This pair appears unchanged
                    ' in all three regimes.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Where_Lancamento & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Where_Lancamento & ")")

                    'transferencias C/C
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes." : Application.DoEvents()
                    ' Transfers between current accounts are copied into VL_ENTRADA only, under
                    ' TF, in every regime. Nothing in this method writes a matching VL_SAIDA row
                    ' for them.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Where_Lancamento & ")")


                    'OUTROS CUSTOS
                    'NOTAS EMITIDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas Emitidas." : Application.DoEvents()
                    ' Issued notes (NFO), service orders (OS), CTe and PDV rows all follow the
                    ' same mapping, with VL_CUSTO going into VL_ENTRADA. Each differs only in its
                    ' source view and tag.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFO',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_EMITIDAS WHERE (" & Where_Lancamento & ")")


                    'ORDEM DE SERVICO
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem de Serviço." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_SERVICO WHERE (" & Where_Lancamento & ")")


                    'CTE
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - CTe." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CTE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_CTE WHERE (" & Where_Lancamento & ")")

                    'PDV
                    'VENDAS FEITAS POR NOTAS DE ENTRADA [PRINCIPALMENTE FARMÁCIA] - CUPOM FISCAL/NFCE
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - PDV." : Application.DoEvents()
                    ' Like NFO, OS and CTE, the PDV view feeds VL_ENTRADA. Adding another source
                    ' of this kind means one more INSERT with the same column list, a new tag and
                    ' the same Where_Lancamento filter.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'PDV',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_PDV WHERE (" & Where_Lancamento & ")")


                    'NF Entrada Produtos
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - NF Entrada Produtos." : Application.DoEvents()
                    ' Entry-invoice items go to VL_SAIDA under the same NFE tag as the header view
                    ' at the start of this case. Both views are filtered by the same
                    ' Where_Lancamento string.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (" & Where_Lancamento & ")")


                    'REQUISICAO Entrada
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Entrada." : Application.DoEvents()
                    ' Requisition entries (RQE) are recorded as exits in this table, with VL_CUSTO
                    ' in VL_SAIDA. This differs from the requisition exit rows below, whose column
                    ' depends on the configuration flag.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO_ENTRADAS WHERE (" & Where_Lancamento & ")")

                    ' Both branches read the same view and use the tag RQS; only the target column
                    ' differs. With _Metodo_Custo_Saidas False the values add to VL_ENTRADA and
                    ' raise the classification balance, and with True they add to VL_SAIDA and
                    ' lower it. A requisition of 100 therefore moves VL_SALDO_MOVIMENTO by +100 or
                    ' by -100.
                    If Not _Metodo_Custo_Saidas Then
                        'REQUISICAO
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO,   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Where_Lancamento & ")")
                    Else

                        'REQUISICAO
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Where_Lancamento & ")")

                    End If

                    'ORDEM PRODUCAO CONSUMO
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Produção Consumo." : Application.DoEvents()
                    ' Production-order consumption (OPS) and service-order products (OSP) both go
                    ' to VL_SAIDA, in regime 1 and in regime 3 alike.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OPS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_PRODUCAO_CONSUMO WHERE (" & Where_Lancamento & ")")

                    'ORDEM SERVICO ITENS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Serviço Produtos." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OSP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_SERVICO_ITENS WHERE (" & Where_Lancamento & ")")

                    'VEICULOS HORAS TRABALHADAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Veículos Horas." : Application.DoEvents()
                    ' Vehicle hours go to VL_ENTRADA under the tag VEI.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_VEICULOS_HORAS_TRABALHADAS WHERE (" & Where_Lancamento & ")")

                    'Lancamentos Contabeis
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis." : Application.DoEvents()
                    ' Accounting entries go to VL_ENTRADA and are tagged VEI, the same tag as the
                    ' vehicle-hours rows above, so DS_ORIGEM does not separate these two sources.
                    ' The same holds in regimes 2 and 3.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Where_Lancamento & ")")

                ' Regime 2 reads no fiscal documents or operational sources; it builds the report
                ' from title baixas, daily postings, transfers and accounting entries only. All of
                ' its inserts, the baixas included, are filtered by Where_Lancamento. Neither
                ' _Desdobrar_Custos_Parcelas nor _Metodo_Custo_Saidas has any effect in this
                ' branch.
                Case 2
                    'CUSTO REAL E PARCIAL
                    'APURACAO POR DATA DE BAIXA/PAGAMENTO E RECEBIMENTO

                    'FINANCEIRO
                    'TITULOS A PAGAR BAIXAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas." : Application.DoEvents()
                    ' Payable baixas go to VL_SAIDA under CPB, and the receivable baixas that
                    ' follow go to VL_ENTRADA under CRB.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Where_Lancamento & ")")

                    'TITULOS A RECEBER BAIXAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Where_Lancamento & ")")

                    'LANCAMENTOS DIÁRIOS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas." : Application.DoEvents()
                    ' Uses the same daily-postings pair as regime 1, with the same views, tags and
                    ' columns.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Where_Lancamento & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Where_Lancamento & ")")

                    'transferencias C/C
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes." : Application.DoEvents()
                    ' Transfers again go only to VL_ENTRADA under TF.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',       CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Where_Lancamento & ")")

                    'Lancamentos Contabeis
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis." : Application.DoEvents()
                    ' Accounting entries close regime 2, tagged VEI as in the other regimes.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Where_Lancamento & ")")

                ' Regime 3 starts with the same three fiscal inserts as regime 1: entry invoices,
                ' then positive and negative sales-invoice values. It differs in the financial
                ' part, chosen by _Desdobrar_Custos_Parcelas, and in the baixa inserts it adds at
                ' the end.
                Case 3
                    'CUSTO PARCIAL
                    'APURACAO POR DOCUMENTOS FISCAIS (BASE XMLs)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Entrada." : Application.DoEvents()
                    'NOTAS DE ENTRADA / FATURAMENTO [NOTAS A ANALISAR] COMPRAS POR NOTAS (PAGAMENTO/VENCIMENTO)
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & Where_Lancamento & ")")

                    'NOTAS DE VENDA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda." : Application.DoEvents()
                    ' As in regime 1, only positive VL_CUSTO values are taken here, and negative
                    ' ones are handled by the next insert.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Where_Lancamento & ") AND (VL_CUSTO > 0)")

                    'RETENCOES DE SERVIÇOS NA NOTA DE VENDA
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas de Venda [Retenções]." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA,      DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFV',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO * -1, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_FATURAMENTO WHERE (" & Where_Lancamento & ") AND (VL_CUSTO < 0)")

                    'FINANCEIRO
                    If Not _Desdobrar_Custos_Parcelas Then

                        'TITULOS A PAGAR
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar." : Application.DoEvents()
                        ' Without instalment splitting, regime 3 copies the whole-title payable
                        ' and receivable views exactly as regime 1 does, under the tags CP and CR.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR WHERE (" & Where_Lancamento & ")")

                        'TITULOS A RECEBER
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CR',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER WHERE (" & Where_Lancamento & ")")

                    Else

                        'TITULOS A PAGAR - PARCELAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar - Parcelas." : Application.DoEvents()
                        ' With instalment splitting, the per-instalment views replace the
                        ' whole-title ones, under the tags CPP and CRP. This column list leaves
                        ' out CD_ITEM_PARCELA, so these rows get the table's own value for that
                        ' column, unlike every other insert in this method.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_PARCELAS WHERE (" & Where_Lancamento & ")")
                        'TITULOS A RECEBER - PARCELAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber - Parcelas." : Application.DoEvents()
                        ' Receivable instalments feed VL_ENTRADA, mirroring the payable
                        ' instalments in VL_SAIDA.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_PARCELAS WHERE (" & Where_Lancamento & ")")

                    End If

                    'LANCAMENTOS DIÁRIOS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Saídas." : Application.DoEvents()
                    ' From here through the accounting entries, the inserts match regime 1 one for
                    ' one, with the same views, tags, columns and filter.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDS',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA WHERE (" & Where_Lancamento & ")")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Diários Entradas." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CDE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA WHERE (" & Where_Lancamento & ")")

                    'transferencias C/C
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Transferências entre Contas Correntes." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'TF',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TRANSFERENCIAS WHERE (" & Where_Lancamento & ")")

                    'OUTROS CUSTOS
                    'NOTAS EMITIDAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Notas Emitidas." : Application.DoEvents()
                    ' Issued notes, service orders, CTe, PDV and the remaining operational sources
                    ' below keep regime 1's column mapping unchanged.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFO',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_NOTAS_EMITIDAS WHERE (" & Where_Lancamento & ")")

                    'ORDEM DE SERVICO
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem de Serviço." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_SERVICO WHERE (" & Where_Lancamento & ")")

                    'CTE
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - CTe." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CTE',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_CTE WHERE (" & Where_Lancamento & ")")

                    'PDV
                    'VENDAS FEITAS POR NOTAS DE ENTRADA [PRINCIPALMENTE FARMÁCIA] - CUPOM FISCAL/NFCE
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - PDV." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'PDV',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_PDV WHERE (" & Where_Lancamento & ")")

                    'NF Entrada Produtos
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - NF Entrada Produtos." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'NFE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (" & Where_Lancamento & ")")

                    'REQUISICAO Entrada
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Entrada." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQE',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO_ENTRADAS WHERE (" & Where_Lancamento & ")")

                    ' This is the same requisition switch as in regime 1, driven by the same flag.
                    If Not _Metodo_Custo_Saidas Then
                        'REQUISICAO
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO,   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Where_Lancamento & ")")
                    Else

                        'REQUISICAO
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Requisição Saída." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'RQS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_REQUISICAO WHERE (" & Where_Lancamento & ")")

                    End If

                    'ORDEM PRODUCAO CONSUMO
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Produção Consumo." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OPS',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_PRODUCAO_CONSUMO WHERE (" & Where_Lancamento & ")")

                    'ORDEM SERVICO ITENS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Ordem Serviço Produots." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'OSP',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_ORDEM_SERVICO_ITENS WHERE (" & Where_Lancamento & ")")

                    'VEICULOS HORAS TRABALHADAS
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Veículos Horas." : Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_VEICULOS_HORAS_TRABALHADAS WHERE (" & Where_Lancamento & ")")

                    'Lancamentos Contabeis
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Lançamentos Contábeis." : Application.DoEvents()
                    ' Accounting entries again carry the tag VEI and fill VL_ENTRADA.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                    "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                    "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'VEI',     CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB WHERE (" & Where_Lancamento & ")")

                    ' Regime 3 always adds payable and receivable baixas after the other sources;
                    ' the flag only picks the date that filters them. With splitting on they go
                    ' through Where_Pagamento, so a baixa whose DT_PAGAMENTO falls in the range is
                    ' included even when its DT_LANCAMENTO does not. With splitting off they use
                    ' DT_LANCAMENTO like every other insert.
                    If _Desdobrar_Custos_Parcelas Then
                        'FINANCEIRO
                        'TITULOS A PAGAR BAIXAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Where_Pagamento & ")")

                        'TITULOS A RECEBER BAIXAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Where_Pagamento & ")")

                    Else

                        'TITULOS A PAGAR BAIXAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Titulos a Pagar Baixas." : Application.DoEvents()
                        ' These are the same two baixa inserts, with the same tags and columns;
                        ' only the filter string differs from the branch above.
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CPB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS WHERE (" & Where_Lancamento & ")")

                        'TITULOS A RECEBER BAIXAS
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber Baixas." : Application.DoEvents()
                        CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS " &
                                        "(CD_USUARIO,          CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE) SELECT " &
                                        "                             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, 'CRB',      CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS WHERE (" & Where_Lancamento & ")")

                    End If

            End Select

            ' Once all inserts are done, the rows are grouped by classification and each group's
            ' totals are written back onto its own rows.
            Dim Rst_Pesquisa = New Recordset
            Dim Strsql As String = ""
            ' This column holds the classification code that drives the roll-up. The SELECT, the
            ' GROUP BY and every comparison in the UPDATE use this one name, so changing it here
            ' changes the grouping for the whole loop.
            Dim Ds_Campo As String = "DS_CLASSIFICACAO_CENTRO_CUSTO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Gerados - Totais." : Application.DoEvents()
            With Rst_Pesquisa
                ' The recordset is bound to CnBanco, the same connection that ran the DELETE and
                ' the inserts, so it sees the rows just written.
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount returns the real row count.
                ' With a server-side forward-only cursor, ADO reports -1 and the count test below
                ' would skip the loop.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' GROUP BY yields one row per distinct classification for this user, so the UPDATE
                ' runs once per value even when many rows share it.
                Strsql = "SELECT " & Ds_Campo & " FROM DBO.TMP_CUSTOS WHERE CD_USUARIO = " & Codigo_Usuario & " GROUP BY " & Ds_Campo
                ' Abrir_RecordSet opens the recordset with this SQL and also receives the method
                ' name and the form name.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Pesquisa, Strsql)
                Strsql = String.Empty
                ' When this user has no rows, for example after a regime that inserted nothing,
                ' the loop is skipped and the recordset is closed straight away.
                If .RecordCount > 0 Then
                    ' Each pass handles one grouped classification and issues exactly one UPDATE
                    ' against TMP_CUSTOS.
                    While Not .EOF
                        ' The status text shows the classification being processed, which is the
                        ' only progress cue during this loop.
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Saldo Total - Centro de Custo " & .Fields(Ds_Campo).Value & "." : Application.DoEvents()
                        ' Appending empty text turns a null field into an empty string instead of
                        ' failing. Each single quote is doubled so the value can sit inside the
                        ' quoted SQL literals, so A'B becomes A''B.
                        Dim Ds_Valor As String = Replace(.Fields(Ds_Campo).Value & "", "'", "''")
                        ' For each classification the sums take every row of this user whose
                        ' classification equals the current value or starts with it and a "."
                        ' (LIKE 'value.%'), so "10" is not summed into "1", but they
                        ' are written only to rows whose classification equals it exactly. A
                        ' parent level therefore carries the totals of everything below it.
                        ' Example: "1" has entrada 500, and "1.1" has entrada 200 and saida 50.
                        ' Rows of "1" get VL_TOTAL_ENTRADA 700, VL_TOTAL_SAIDA 50 and
                        ' VL_SALDO_MOVIMENTO 650, while rows of "1.1" get 200, 50 and 150.
                        CnBanco.Execute("UPDATE DBO.TMP_CUSTOS SET VL_SALDO_MOVIMENTO = (SELECT SUM(VL_ENTRADA) - SUM(VL_SAIDA) FROM DBO.TMP_CUSTOS WHERE (" & Ds_Campo & " = '" & Ds_Valor & "' OR " & Ds_Campo & " LIKE '" & Ds_Valor & ".%') AND CD_USUARIO = " & Codigo_Usuario & "), " & _
                                        "VL_TOTAL_ENTRADA   = (SELECT SUM(VL_ENTRADA)                 FROM DBO.TMP_CUSTOS WHERE (" & Ds_Campo & " = '" & Ds_Valor & "' OR " & Ds_Campo & " LIKE '" & Ds_Valor & ".%') AND CD_USUARIO = " & Codigo_Usuario & "), " & _
                                        "VL_TOTAL_SAIDA     = (SELECT SUM(VL_SAIDA)                   FROM DBO.TMP_CUSTOS WHERE (" & Ds_Campo & " = '" & Ds_Valor & "' OR " & Ds_Campo & " LIKE '" & Ds_Valor & ".%') AND CD_USUARIO = " & Codigo_Usuario & ")" & _
                                        "WHERE " & Ds_Campo & " = '" & Ds_Valor & "' AND CD_USUARIO = " & Codigo_Usuario)

                        ' MoveNext comes after the UPDATE. The grouped list was fetched into the
                        ' client-side cursor when it was opened, so the writes made in this loop
                        ' do not change the list being walked.
                        .MoveNext()
                    End While
                End If
                ' The recordset is closed and its reference released before Custos_Orcados runs.
                .Close()
            End With
            Rst_Pesquisa = Nothing

            ' Custos_Orcados runs as the last data step, only after TMP_CUSTOS has been filled and
            ' totalled for this user.
            Custos_Orcados()

            Where_Lancamento = String.Empty
            Where_Pagamento = String.Empty

            ' Loading_Fim is called before the final check, so the loading state ends whether or
            ' not the budgeted table has rows.
            Loading_Fim(False)

            ' Busca_RecordCount is asked about this user's rows in TMP_CUSTOS_ORCADO. When it
            ' returns False, the method leaves with the status text still showing the last
            ' progress message instead of Pronto.
            If Not Busca_RecordCount("TMP_CUSTOS_ORCADO", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Any failure in the date conversions, configuration reads, SQL execution or the
            ' totals loop arrives here, and Trata_Erros receives the message with the method name
            ' and the form name. The inserts are separate statements, so rows written before the
            ' failure stay in TMP_CUSTOS until this user's next run deletes them.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated list of codes into a semicolon-separated list of whole numbers,
    ''' keeping order and duplicates and dropping any entry that is not a number. Custos splices the
    ''' result into SQL after replacing each semicolon with an OR comparison, so only parsed numbers
    ''' reach those clauses.
    ''' </summary>
    Private Function Codigos_Filtro(ByVal Ds_Codigos As String) As String
        Dim Lista As New List(Of String)
        Dim Nr_Codigo As Long
        ' Splitting an empty or separator-only string still yields empty entries, which fail to
        ' parse and are dropped. For example, " 3;abc; 007;;-2" yields the entries 3, 7 and -2.
        For Each Ds_Codigo As String In Split(Ds_Codigos, ";")
            ' Long.TryParse accepts an optional sign and rejects decimals and exponents, so "1.5"
            ' and "1e3" are dropped. ToString writes back the parsed number, which removes leading
            ' zeros, so "007" becomes 7.
            If Long.TryParse(Trim(Ds_Codigo), Nr_Codigo) Then Lista.Add(Nr_Codigo.ToString())
        Next
        ' When nothing parses, the literal NULL is returned instead of an empty string. The caller
        ' then still forms a complete comparison, (CD_EMPRESA = NULL), rather than a broken
        ' clause.
        If Lista.Count = 0 Then Return "NULL"
        ' Duplicates are kept: "5;5" yields 5;5, and the resulting OR repeats the same value,
        ' which selects the same rows as a single 5.
        Return String.Join(";", Lista)
    End Function
End Class
