' Keeps a settlement dialog's numeric fields and grids in step with the database for the entry
' selected on frm_Financeiro_Baixa_Titulos. It reads that entry from the current row of the parent
' form's receivable or payable grid. The field routines reset non-numeric text boxes to zero and
' reformat them. The renumbering routines rewrite CD_ITEM as 1..n across an entry's settlement
' rows and carry each new number into the matching accounting rows, and for receivables into
' split-cost rows as well. The loading routines fill Ds_Pesquisa, which is bound through
' Bs_Pesquisa to the detail grid and navigator, and fetch the balance, converted balance, discount
' total and summary label. Every routine sends exceptions to Trata_Erros instead of raising them.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.DBO
Imports System.Data.SqlClient

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any non-numeric entry, including a blank box, becomes 0 before formatting, so the
            ' Format and CDbl calls further down always receive a numeric string.
            If Not IsNumeric(txt_VlJuros.Text) Then txt_VlJuros.Text = 0
            If Not IsNumeric(txt_VlMulta.Text) Then txt_VlMulta.Text = 0
            If Not IsNumeric(txt_VlRecebido.Text) Then txt_VlRecebido.Text = 0

            If Not IsNumeric(txt_VlVariacao.Text) Then txt_VlVariacao.Text = 0
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_VlOutros_Acrescimos.Text) Then txt_VlOutros_Acrescimos.Text = 0
            If Not IsNumeric(txt_VlOutras_Deducoes.Text) Then txt_VlOutras_Deducoes.Text = 0
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0
            If Not IsNumeric(ed_VlCotacao.Text) Then ed_VlCotacao.Text = 0
            If Not IsNumeric(ed_VlSaldo_Cotacao.Text) Then ed_VlSaldo_Cotacao.Text = 0

            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

            ' The currency-converted fields are formatted together with the other amounts, so a
            ' raw product written by Carrega_Recebimentos is displayed in the same style after
            ' this runs.
            ed_VlCotacao.Text = Format(ed_VlCotacao.Text, "Standard")
            ed_VlSaldo_Cotacao.Text = Format(ed_VlSaldo_Cotacao.Text, "Standard")

            txt_VlJuros.Text = Format(txt_VlJuros.Text, "Standard")
            txt_VlMulta.Text = Format(txt_VlMulta.Text, "Standard")

            txt_VlVariacao.Text = Format(txt_VlVariacao.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_VlOutros_Acrescimos.Text = Format(txt_VlOutros_Acrescimos.Text, "Standard")
            txt_VlOutras_Deducoes.Text = Format(txt_VlOutras_Deducoes.Text, "Standard")

            txt_VlRecebido.Text = Format(txt_VlRecebido.Text, "Standard")
            ' Cotação is formatted with casasDecimaisValorUnitario decimal places instead of the
            ' Standard style, and CDbl cannot fail here because the reset above has already forced
            ' a number.
            txt_VlCotacao.Text = FormatNumber(CDbl(txt_VlCotacao.Text), casasDecimaisValorUnitario)
            ' Installment and balance are only reformatted when they are not blank, so an empty
            ' box stays empty instead of showing a formatted zero.
            If Trim(ed_VlParcela.Text) <> "" Then ed_VlParcela.Text = Format(ed_VlParcela.Text, "Standard")
            If Trim(ed_VlSaldo.Text) <> "" Then
                ed_VlSaldo.Text = Format(ed_VlSaldo.Text, "Standard")
            End If
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            'Editar Juros e Multa
            txt_VlJuros.Enabled = xPermiteAlterarJurosMulta
            txt_VlMulta.Enabled = xPermiteAlterarJurosMulta
            txt_DtRecebimento.Enabled = xPermiteAlterarDataBaixa

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Errors are passed on with the method name appended, and the status text keeps its
            ' "Aguarde..." message because the "Pronto." step is skipped.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the header alignment by column name, so every named column must already exist in
    ''' dgv_Detalhamento or the lookup throws and nothing after it runs.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_CHEQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With auto-generation off, later DataSource assignments such as the one in
            ' Carrega_Recebimentos bind only to the predefined columns and do not add one for
            ' every field of the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers all settlement rows of the entry as 1, 2, 3… in the order the SELECT returns them,
    ''' with no reset between installments. For example, rows (parcela 1, item 2), (parcela 1, item
    ''' 5) and (parcela 2, item 3) become items 1, 2 and 3.
    ''' </summary>
    Private Sub AtualizarCodigoItensBaixasContasAReceber()

        Try

            ' The entry number is joined into the SQL as a bare number, so the routine does
            ' nothing unless the text is numeric.
            If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub

            Dim xSql As String
            Dim rsTabela As New ADODB.Recordset

            With rsTabela
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount and keeps a fixed local copy of
                ' the old item numbers while the UPDATEs below change the same table.
                .CursorLocation = CursorLocationEnum.adUseClient

                xSql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTabela, xSql)

                xSql = String.Empty

                If .RecordCount > 0 Then

                    Dim contador As Integer = 1

                    .MoveFirst()

                    While Not .EOF

                        ' Each UPDATE finds its row by the old CD_ITEM from the local copy.
                        ' Accounting rows follow the new number too: origin 6 keyed by this entry
                        ' when the parent row has no CD_NOTA_FATURAMENTO, otherwise origin 9 keyed
                        ' by that nota number, both limited to the parent row's branch and
                        ' company. Split-cost rows then get the new number in both CD_ITEM_PARCELA
                        ' and CD_ITEM.
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET CD_ITEM = " & contador & " WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & .Fields.Item("NR_PARCELA").Value & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")")

                        'Atualizando contabilidade - pode ter venda/servicos/importacao/manual
                        If IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value) Then
                            'Contabilidade Venda
                            CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_LANCAMENTOS_CTB SET CD_ITEM_PARCELA = " & contador & " WHERE (CD_ORIGEM = 6) AND (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & .Fields.Item("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " & .Fields.Item("CD_ITEM").Value & ") AND (CD_FILIAL = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_FILIAL").Value & ") AND (CD_EMPRESA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_EMPRESA").Value & ")")
                        Else
                            'Contabilidade Servico
                            CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_LANCAMENTOS_CTB SET CD_ITEM_PARCELA = " & contador & " WHERE (CD_ORIGEM = 9) AND (CD_LANCAMENTO = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value & ") AND (NR_PARCELA = " & .Fields.Item("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " & .Fields.Item("CD_ITEM").Value & ") AND (CD_FILIAL = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_FILIAL").Value & ") AND (CD_EMPRESA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_EMPRESA").Value & ")")
                        End If

                        'Baixa/Custos Desdobrados
                        CnBanco.Execute(String.Format("UPDATE DBO.TBL_CUSTOS_DESDOBRADOS SET CD_ITEM_PARCELA = {0}, CD_ITEM = {1} WHERE (CD_LANCAMENTO = {2}) AND (NR_PARCELA = {3}) AND (CD_ITEM = {4})",
                                  contador, contador, ed_Lancamento.Text, rsTabela.Fields.Item("NR_PARCELA").Value, rsTabela.Fields.Item("CD_ITEM").Value))

                        ' The counter is not reset per installment, so item numbers keep
                        ' increasing across all installments of the entry.
                        contador += 1

                        .MoveNext()

                    End While

                End If

                .Close()

            End With

            ' Setting the reference to Nothing runs only when no exception occurs; an error raised
            ' earlier jumps straight to the handler with the recordset possibly still open.
            rsTabela = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Payable version of the same renumbering: 1..n across the entry's payable settlement rows,
    ''' with accounting rows of origin 5 updated by the old item number and filtered by branch and
    ''' company from the parent payable grid. Split costs are not touched here.
    ''' </summary>
    Private Sub Atualiza_Numero_Baixa_CP()

        Try

            If Not IsNumeric(ed_Lancamento.Text) Then Exit Sub

            Dim xSql As String
            Dim rsTabela As New ADODB.Recordset

            With rsTabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                xSql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTabela, xSql)

                xSql = String.Empty

                If .RecordCount > 0 Then

                    Dim contador As Integer = 1

                    .MoveFirst()

                    While Not .EOF

                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS SET CD_ITEM = " & contador & " WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & .Fields.Item("NR_PARCELA").Value & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")")
                        CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_LANCAMENTOS_CTB SET CD_ITEM_PARCELA = " & contador & " WHERE (CD_ORIGEM = 5) AND (CD_LANCAMENTO = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & .Fields.Item("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " & .Fields.Item("CD_ITEM").Value & ") AND (CD_FILIAL = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_FILIAL_CP").Value & ") AND (CD_EMPRESA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_EMPRESA_CP").Value & ")")

                        contador += 1

                        .MoveNext()

                    End While

                End If

                .Close()

            End With

            rsTabela = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Recebimentos()

        ' The filter is built before the Try, so a missing current row in the parent receivable
        ' grid throws here without reaching Trata_Erros.
        Dim xSql As String = String.Format("CD_LANCAMENTO = {0} AND NR_PARCELA = {1}",
                                           frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value, frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value)


        Try

            st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Clearing the dataset first keeps rows from a previously selected installment out of
            ' the new result.
            Ds_Pesquisa.Clear()

            Call Set_Data_Pesquisa(String.Format("SELECT CD_LANCAMENTO, CD_ID, NR_PARCELA, CD_ITEM, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, DS_OBS, DS_OBS_CABECALHO, CD_EMPRESA, DT_PAGAMENTO, DT_VENCIMENTO, VL_PAGAMENTO, VL_SALDO,  VL_JURO, VL_DESCONTO, VL_VARIACAO, NR_CHEQUE, VL_OUTRAS_DEDUCOES_CR, VL_OUTROS_ACRESCIMOS_CR, VL_MULTA FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS WHERE {0}", xSql),
                                        Ds_Pesquisa, "SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS", 0)

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' Binding by table name means the name passed to Set_Data_Pesquisa must match this one
            ' exactly.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS").TableName

            nav_Bar.BindingSource = Bs_Pesquisa

            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' A previous selection is restored only when there are at least two rows and
                ' Linha_Atual is above 0. An index past the last row throws and sends control to
                ' Trata_Erros.
                If dgv_Detalhamento.RowCount > 1 And Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

                dgv_Detalhamento.Focus()
            End If

            ' Loading ends before the balance queries, so the lookups below run without the
            ' loading indicator.
            Call Loading_Fim(False)

            st_Status.Text = "Aguarde... Buscando Valor do Saldo."
            Application.DoEvents()

            ' The balance comes from the search view, not from the loaded settlement rows, so it
            ' reflects the installment as currently stored.
            ed_VlSaldo.Text = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "VL_SALDO",
                                                 "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS",
                                                 "CD_LANCAMENTO = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value & " AND NR_PARCELA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value,
                                                 "",
                                                 "")

            'Se o campo/dgv "_CD_MOEDA" for utilizado verifique se ele é numérico - pois, este pode estar vazio e ocorrerá erros.
            If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value) Then

                ' Reached only when the parent row carries a numeric currency code; a blank code
                ' leaves ed_VlSaldo_Cotacao unchanged.
                st_Status.Text = "Aguarde... Calculando Saldo em Moeda."
                Application.DoEvents()

                ' ORDER BY DT_COTACAO DESC is appended to the condition so the newest quotation
                ' for the currency comes first.
                Dim vlCotacao As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name,
                                                                Me.Name,
                                                                "VL_COTACAO",
                                                                "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                                "CD_MOEDA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_MOEDA").Value & " ORDER BY DT_COTACAO DESC",
                                                                "",
                                                                "")

                ' Converted balance = balance × quotation, for example 1000 × 5.25 = 5250, stored
                ' unformatted. If the quotation is not numeric, the field keeps its previous
                ' value.
                If IsNumeric(vlCotacao) Then ed_VlSaldo_Cotacao.Text = CDbl(ed_VlSaldo.Text) * CDbl(vlCotacao)
            End If

            'Se for o caso traga o Valor do Desconto
            If dgv_Detalhamento.RowCount > 0 Then
                ' The sum covers every loaded settlement row of the installment; if every
                ' VL_DESCONTO is null, Compute returns DBNull, CDbl throws and the error goes to
                ' Trata_Erros.
                ed_VlTotal_Desconto.Text = CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS").Compute("Sum(VL_DESCONTO)", ""))
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Picks the payable or receivable side from the visibility of the parent's payable grid, gets
    ''' the summary query from ObterTotalizadorCPCR, with True meaning payable, and writes its
    ''' single string result to lblDescricaoSaldo.
    ''' </summary>
    Private Sub CarregarTotalizador()
        Dim strNumeroLancamento As String = String.Empty
        Dim strNumeroParcela As String = String.Empty
        Dim consultaTotalizador As String = String.Empty

        Try
            ' The receivable grid is never checked; whenever the payable grid is hidden, the
            ' receivable grid's current row is used.
            If frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.Visible Then
                strNumeroLancamento = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value
                strNumeroParcela = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value
                consultaTotalizador = ObterTotalizadorCPCR(strNumeroLancamento, strNumeroParcela, True)
            Else
                strNumeroLancamento = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value
                strNumeroParcela = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value
                consultaTotalizador = ObterTotalizadorCPCR(strNumeroLancamento, strNumeroParcela, False)
            End If

            ' The query text is run as is and its result is read as one String, so the query built
            ' by ObterTotalizadorCPCR has to return a single text value.
            lblDescricaoSaldo.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(consultaTotalizador.ToString())

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
