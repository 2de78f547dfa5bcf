' Loads the cost-split rows for the current entry into dgv_Detalhamento, totals them and formats
' the summary fields. Carrega_Totais_Itens drives the flow: Carrega_Grid_Itens chooses a query on
' SEL_CUSTOS_DESDOBRADOS from the cost regime and the form's Tag, then binds the result to the
' grid. The grid is then counted and summed, and Formata_Campos normalises the text boxes. The
' small grid helpers read the bound rows back, for instance to find the row of the item typed in
' ed_Item. A separate builder produces SQL that lists the accounting accounts whose posted total
' still differs from the amount already split. Every handler reports exceptions through
' Trata_Erros, with the method name appended.
Imports System.Text
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios.Empresas.Enums
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports nMivorio.Utils
Imports nMivorio.Tools

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid must be reloaded before the totals read its rows, and formatting runs last so it
    ''' sees the numbers just assigned. The "quantity" shown is the number of grid rows, not a sum
    ''' of a quantity column.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Carrega_Grid_Itens()

            ' The row count is assigned as text. For example, 3 rows give "3", which
            ' Formata_Campos later turns into a two-decimal Standard string.
            ed_TotalQuantidade.Text = dgv_Detalhamento.Rows.Count
            ed_TotalVl_Desdobrado.Text = ObterTotalItensGrid("VL_CUSTO")

            Formata_Campos()
        Catch ex As Exception
            ' Carrega_Grid_Itens and Formata_Campos have their own handlers, so this one mainly
            ' catches failures of the totals step.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Converts each row's cell in the named column to Decimal, adds them and rounds to two places
    ''' with Math.Round's default to-even rule. For example, 10.005 + 2.5 = 12.505 rounds to 12.50,
    ''' not 12.51. An empty grid sums to 0. Every cell in the column is expected to hold a number.
    ''' </summary>
    Private Function ObterTotalItensGrid(nomeColuna As String) As Decimal
        Return Math.Round(ObterRegistrosGridDetalhamento().ConvertAll(Of Decimal)(Function(linha) linha.Cells(nomeColuna).Value).Sum(Function(y) y), 2)
    End Function

    ''' <summary>
    ''' Looks up the row of the item being edited and rounds its VL_CUSTO to two places. When no row
    ''' matches, the null-conditional chain hands Nothing to Trim instead of failing on the lookup.
    ''' </summary>
    Private Function ObterValorCustoItemEditado() As Decimal
        Return Math.Round(Trim(ObterLinhaGridItemEditado()?.Cells("VL_CUSTO")?.Value).RealToDecimal(), 2)
    End Function

    ''' <summary>
    ''' Both sides go through ToLongNew, so formatting differences between the cell text and ed_Item
    ''' do not block a match. With duplicate item codes, the first grid row wins, and no match
    ''' returns Nothing.
    ''' </summary>
    Private Function ObterLinhaGridItemEditado() As DataGridViewRow
        Return ObterRegistrosGridDetalhamento().FirstOrDefault(Function(linha) linha.Cells("CD_ITEM").Value.ToString().ToLongNew = ed_Item.Text.ToLongNew)
    End Function

    ''' <summary>
    ''' Takes a fresh List snapshot of the rows so List methods such as ConvertAll and the LINQ
    ''' calls above can run over it.
    ''' </summary>
    Private Function ObterRegistrosGridDetalhamento() As List(Of DataGridViewRow)
        Return dgv_Detalhamento.Rows.OfType(Of DataGridViewRow).ToList()
    End Function

    ''' <summary>
    ''' Builds a query listing, per accounting account, the posted amount of the entry next to the
    ''' amount already split to that account. With no origin code it returns an empty string.
    ''' </summary>
    Private Function CarregarSqlDesdobramentosLancamentosContabeis() As String
        Dim codigoOrigemLancamento As String = getCodigoOrigemLancamento()
        Dim linha As New StringBuilder

        If Not codigoOrigemLancamento.Equals("") Then
            ' When Funcoes.Contains matches the origin against 1, 3, 5, 7 or 32, the credit
            ' account column is grouped; any other origin uses the debit column. For example,
            ' origin "5" uses CD_CONTA_CREDITO and origin "10" uses CD_CONTA_DEBITO.
            Dim codigoContaLancamentoContabil As String = If(Funcoes.Contains(codigoOrigemLancamento, "1", "3", "5", "7", "32"), "CD_CONTA_CREDITO", "CD_CONTA_DEBITO")


            linha.Append("SELECT CODIGO_CONTA_LANCAMENTO_CONTABIL, ")
            linha.Append("       VALOR_LANCAMENTO_CONTABIL, ")
            linha.Append("       ISNULL(VALOR_DESDOBRADO, 0) AS VALOR_DESDOBRADO ")
            linha.Append("  FROM ( ")
            ' The first derived table sums the entry's postings for this company and origin per
            ' account. Rows whose chosen account column is null are skipped.
            linha.Append("           SELECT SUM(VL_LANCAMENTO) AS VALOR_LANCAMENTO_CONTABIL, ")
            linha.Append($"                 {codigoContaLancamentoContabil} AS CODIGO_CONTA_LANCAMENTO_CONTABIL ")
            linha.Append("             FROM TBL_CONTABIL_LANCAMENTOS_CTB ")
            linha.Append($"           WHERE CD_LANCAMENTO = {ed_Lancamento.Text} ")
            linha.Append($"             AND CD_EMPRESA = {Codigo_Empresa} ")
            linha.Append($"             AND CD_ORIGEM = {codigoOrigemLancamento}")
            linha.Append($"             AND {codigoContaLancamentoContabil} IS NOT NULL ")
            linha.Append($"           GROUP BY {codigoContaLancamentoContabil} ")
            linha.Append("       ) LANCAMENTOS_CONTABEIS ")
            ' The LEFT JOIN keeps accounts that have no split yet, which ISNULL turns into 0.
            ' Splits reach an accounting account through the management chart's CD_CONTA_CTB
            ' mapping.
            linha.Append("  LEFT JOIN ( ")
            linha.Append("           SELECT SUM(DESDOBRAMENTOS.VL_CUSTO) AS VALOR_DESDOBRADO, ")
            linha.Append("                  PLANO_CONTAS_GERENCIAL.CD_CONTA_CTB AS CODIGO_CONTA_DESDOBRAMENTO_CUSTO ")
            linha.Append("             FROM TBL_CUSTOS_DESDOBRADOS DESDOBRAMENTOS ")
            linha.Append("             JOIN TBL_CONTABIL_PLANO_CONTAS_GERENCIAL PLANO_CONTAS_GERENCIAL ")
            linha.Append("               ON PLANO_CONTAS_GERENCIAL.CD_CONTA_GERENCIAL = DESDOBRAMENTOS.CD_CONTA_GERENCIAL ")
            linha.Append($"           WHERE DESDOBRAMENTOS.CD_LANCAMENTO = {ed_Lancamento.Text} ")
            linha.Append($"             AND DESDOBRAMENTOS.CD_EMPRESA = {Codigo_Empresa} ")
            linha.Append("            GROUP BY PLANO_CONTAS_GERENCIAL.CD_CONTA_CTB ")
            linha.Append("       ) DESDOBRAMENTOS_CUSTO ")
            linha.Append("    ON DESDOBRAMENTOS_CUSTO.CODIGO_CONTA_DESDOBRAMENTO_CUSTO = LANCAMENTOS_CONTABEIS.CODIGO_CONTA_LANCAMENTO_CONTABIL ")
            ' Only accounts still out of balance come back. For example, a posting of 100 with 60
            ' split is returned as 100/60, while 100 with 100 split is dropped.
            linha.Append(" WHERE LANCAMENTOS_CONTABEIS.VALOR_LANCAMENTO_CONTABIL <> ISNULL(DESDOBRAMENTOS_CUSTO.VALOR_DESDOBRADO, 0) ")
        End If


        Return linha.ToString
    End Function

    ''' <summary>
    ''' Any non-numeric box is reset to 0 first, so the CDbl conversions and Format calls below
    ''' receive a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the formatting work continues.
            Application.DoEvents()

            If Not IsNumeric(txt_VlCusto.Text) Then
                txt_VlCusto.Text = 0
            End If

            If Not IsNumeric(txt_NrPercentual.Text) Then
                txt_NrPercentual.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Desdobrado.Text) Then
                ed_TotalVl_Desdobrado.Text = 0
            End If

            txt_VlCusto.Text = Format(txt_VlCusto.Text, "Standard")

            ' The percentage shows as many decimals as Numero_Casas_Decimais_PrCusto, from 0 to 7.
            ' For example, 12.3456 with 2 becomes "12.35". A value outside 0–7 leaves the text as
            ' it was.
            Select Case Numero_Casas_Decimais_PrCusto
                Case 0
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#0")
                Case 1
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#0.0")
                Case 2
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,##0.00")
                Case 3
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,###0.000")
                Case 4
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,####0.0000")
                Case 5
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#####0.00000")
                Case 6
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,######0.000000")
                Case 7
                    txt_NrPercentual.Text = Format(CDbl(txt_NrPercentual.Text), "#,#######0.0000000")
            End Select

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Desdobrado.Text = Format(ed_TotalVl_Desdobrado.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SQL from two inputs: Nr_Regime_Apuracao_Custo, then, for the Compensatorio and
    ''' Gerencio regimes, the origin code held as a string in Me.Tag. Several branches read fields
    ''' from other open forms' default instances, so those forms must already hold the installment
    ''' or item being split.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim SQL As String = ""
            Dim DS As New DataSet
            Dim BS As New BindingSource
            Dim lancamentoDiario As LancamentoDiario

            Select Case Nr_Regime_Apuracao_Custo
                Case CInt(ApuracaoCustoFilialEnum.Simplificado)
                    SQL = ConsultarItensGridComum(ObterCondicionalNotaFiscalItem(ApuracaoCustoFilialEnum.Simplificado))

                Case CInt(ApuracaoCustoFilialEnum.Compensatorio)

                    ' Me.Tag is compared with string literals. In this regime, a tag without a
                    ' case leaves SQL empty, which closes the form below.
                    Select Case Me.Tag
                        'Movimentação do Fluxo de Caixa - Lançamento Gerencial '
                        Case "5"
                            lancamentoDiario = _repositorioFinanceiro.ObterLancamentoDiario(Codigo_Pesquisado)
                            ' An entry linked to another invoice (CodigoOutrasNotas present) is
                            ' searched under origin 7 instead of the tag's own origin.
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & String.Format(") AND CD_ORIGEM = ({0}) ORDER BY CD_ITEM", IIf(lancamentoDiario IsNot Nothing AndAlso lancamentoDiario.CodigoOutrasNotas.HasValue, 7, Me.Tag))

                            'Movimentação do Fluxo de Caixa - Transferencias '
                        Case "6"
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") ORDER BY CD_ITEM"
                            'Movimentação do Fluxo de Caixa - Baixas CP '
                        Case "10"
                            ' Splits already recorded for the title's inbound entry under origin 1
                            ' take priority and are shown without an installment filter. Otherwise
                            ' only the installment and item selected on the payment form are
                            ' listed.
                            Dim codigoEntrada = _repositorioFinanceiro.ObterTituloAPagar(CInt(ed_Lancamento.Text)).CodigoEntrada

                            If IsNumeric(codigoEntrada) AndAlso Funcoes.retornarValorConsulta(Of Long)($"SELECT COUNT(CD_ID) FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = {codigoEntrada}) AND CD_ORIGEM = 1", 0L, False) > 0 Then
                                SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = {codigoEntrada}) AND CD_ORIGEM = 1"
                            Else
                                SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = {ed_Lancamento.Text}) AND CD_ORIGEM = ({Me.Tag}) AND (NR_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text}) AND (CD_ITEM_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text}) ORDER BY CD_ITEM"
                            End If

                        Case "11"
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") AND (NR_PARCELA = " & frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text & ") AND (CD_ITEM_PARCELA = " & frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text & ") ORDER BY CD_ITEM"
                            'Apuração do Custo "
                        Case "16"
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") ORDER BY CD_ITEM"
                            'Movimentação do Estoque'
                        Case "17"
                            ' A production-order cover shows every split of the entry. A
                            ' consumption line is restricted to the item on the consumption form.
                            If EhDesdobramentoCapaOrdemProducao() Then
                                SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") ORDER BY CD_ITEM"
                            Else
                                SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") AND (CD_ITEM = " & frm_Ordem_Producao_Consumo.ed_Item.Text & ") ORDER BY CD_ITEM"
                            End If

                            'Itens de outras Notas Fiscais'
                        Case "24"
                            ' Filters on CD_ITEM_NF, the invoice item chosen on the other-invoices
                            ' items form, rather than on CD_ITEM.
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") AND (CD_ITEM_NF = " & frm_Outras_Notas_Itens.ed_Item.Text & ") ORDER BY CD_ITEM"
                        Case "99", "999"
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") ORDER BY CD_ITEM"
                    End Select

                Case CInt(ApuracaoCustoFilialEnum.Gerencio)

                    Select Case Me.Tag
                        Case "1"
                            ' When a linked entry code is numeric, the rows are also limited to
                            ' those saved by the calling form (frm_Chamou). Otherwise the common
                            ' invoice-item query is used.
                            If IsNumeric(Cod_Lancamento_Vinculado) Then
                                SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = {ed_Lancamento.Text}) AND CD_ORIGEM = ({Me.Tag}) AND DS_NOME_FORMULARIO='{frm_Chamou}' ORDER BY CD_ITEM"
                            Else
                                SQL = ConsultarItensGridComum(ObterCondicionalNotaFiscalItem(ApuracaoCustoFilialEnum.Gerencio))
                            End If

                        '*Movimentação do Fluxo de Caixa - Compras', - SE O TÍTULO FOR UMA NOTA FISCAL DE ENTRADA
                        Case "5"
                            lancamentoDiario = _repositorioFinanceiro.ObterLancamentoDiario(Codigo_Pesquisado)
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & String.Format(") AND CD_ORIGEM = ({0}) ORDER BY CD_ITEM", If(lancamentoDiario IsNot Nothing AndAlso lancamentoDiario.CodigoOutrasNotas.HasValue, 7, Me.Tag))

                        '*Movimentação do Fluxo de Caixa - Baixas CP
                        Case "10" 'Baixa parcela de contas a pagar
                            Dim codigoEntrada = _repositorioFinanceiro.ObterTituloAPagar(CInt(ed_Lancamento.Text)).CodigoEntrada

                            ' In search-origin mode, the entry's own splits and those of its
                            ' inbound entry (when CodigoEntrada has a value) are listed together.
                            ' Otherwise only the selected installment and item are listed.
                            If _buscaDesdobramentoOrigem Then
                                SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE {If(codigoEntrada.HasValue, $"(CD_LANCAMENTO IN ({ed_Lancamento.Text}, {codigoEntrada}))", $"(CD_LANCAMENTO = {ed_Lancamento.Text})")} " &
                                      $" AND CD_ORIGEM = ({Me.Tag})"
                            Else
                                SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE {$"(CD_LANCAMENTO = ({ed_Lancamento.Text}))"} AND CD_ORIGEM = ({Me.Tag}) AND (NR_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text}) AND (CD_ITEM_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text}) ORDER BY CD_ITEM"
                            End If

                        Case "11" 'Baixa parcela de contas a receber
                            SQL = $"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE {$"(CD_LANCAMENTO = {ed_Lancamento.Text})"} AND CD_ORIGEM = ({Me.Tag}) AND (NR_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_NrParcela.Text}) AND (CD_ITEM_PARCELA = {frm_Financeiro_Baixa_Titulos_Baixa.ed_Item.Text}) ORDER BY CD_ITEM"

                        'Assume das parcelas de Contas a Pagar
                        Case "14" 'Contas a Pagar
                            ' Payable (14) and receivable (15) titles are split per installment,
                            ' each taken from its own parcel form.
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") AND (NR_PARCELA = " & frm_Financeiro_Titulos_APagar_Parcelas.ed_NrParcela.Text & ") ORDER BY CD_ITEM"
                        Case "15" 'Contas a Receber
                            SQL = "SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND CD_ORIGEM = (" & Me.Tag & ") AND (NR_PARCELA = " & frm_Financeiro_Titulos_AReceber_Parcelas.ed_NrParcela.Text & ") ORDER BY CD_ITEM"
                        Case Else
                            ' Unlike the Compensatorio branch, any other tag here falls back to
                            ' the common query, so SQL is not left empty.
                            SQL = ConsultarItensGridComum(ObterCondicionalNotaFiscalItem(ApuracaoCustoFilialEnum.Gerencio))
                    End Select
            End Select

            ' With no query, the warning is shown only if the form is not already closing. The
            ' flag is set before Close, so a repeated call does not warn again.
            If String.IsNullOrWhiteSpace(SQL) Then
                If Not _isFecharFormulario Then
                    MsgBox("Não foi identificado uma configuração para a pesquisa!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If

                _isFecharFormulario = True

                Me.Close()
            Else
                st_Status.Text = "Aguarde... Pesquisando Itens."
                Application.DoEvents()

                Call Loading_Inicia(False)
                ' Set_Data_Pesquisa fills DS under the table name SEL_CUSTOS_DESDOBRADOS, and the
                ' binding below looks that name up.
                Call Set_Data_Pesquisa(SQL, DS, "SEL_CUSTOS_DESDOBRADOS", 0)

                BS.DataSource = DS
                BS.DataMember = DS.Tables("SEL_CUSTOS_DESDOBRADOS").TableName
                dgv_Detalhamento.DataSource = BS
                Application.DoEvents()

                If dgv_Detalhamento.RowCount = 0 Then
                    st_Status.Text = "Nenhum Registro Localizado."
                Else
                    ' Restores the previously selected row after rebinding. Linha_Atual must be
                    ' below the new row count, and 0 keeps the grid's default selection.
                    If Linha_Atual > 0 Then
                        dgv_Detalhamento.Rows(0).Selected = False
                        dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    End If

                    AtualizarPercentualNotaFiscalItens()
                End If

                ' DefinirValores runs whether or not rows were found, while the nota fiscal item
                ' percentages are refreshed only when rows exist.
                DefinirValores()

                Call Loading_Fim(False)

                SQL = String.Empty
                st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared query for the regimes without a tag-specific filter: the origins from
    ''' ObterOrigensLancamento form the IN list. The condition is appended as given, so it must be
    ''' empty or end with a space to keep ORDER BY separate.
    ''' </summary>
    Private Function ConsultarItensGridComum(condicionalNotaFiscalItem As String) As String
        Dim OrigensLancamento As String = ObterOrigensLancamento()

        Return (New StringBuilder).
            Append($"SELECT * FROM DBO.SEL_CUSTOS_DESDOBRADOS ").
            Append($"WHERE CD_LANCAMENTO = {ed_Lancamento.Text} AND CD_ORIGEM IN ({OrigensLancamento}) ").
            Append(condicionalNotaFiscalItem).
            Append($"ORDER BY CD_ITEM").ToString()
    End Function

End Class
