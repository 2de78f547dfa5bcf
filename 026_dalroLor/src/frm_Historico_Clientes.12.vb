' Totals the amounts of the rows shown in the selected history tab and keeps a running total of
' the budgets ticked in the budget grid. Totalizar_Valores branches on the selected tab's caption.
' For receivables it sums the grid directly. For payables it first stages each launch's parcels in
' TMP_FINANCEIRO_CONTAS_APAGAR under the current user, then counts each staged parcel once and
' deletes the staged rows at the end. The other handlers refresh budget details, look up a budget
' type through a search dialog that returns its choice in Variaveis.Codigo_Pesquisado, and keep
' lblValorOrcamentos in step with the ticked rows.
Imports ADODB
Imports Mivorio.Empresarial.Funcoes
Imports Mivorio.Empresarial.Procedures
Imports Mivorio.Empresarial.ConexaoBd
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial


Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    ' *********************
    ' ** Métodos Púlicos **
    ' *********************
    Public Sub Totalizar_Valores(ByVal filtrosCr As String, ByVal filtroCheque As String, ByVal percentualJurosPadrao As String, ByVal percentualMultaPadrao As String)
        Try
            ' Parcela is the next parcel number expected while staging a launch; ValorSaldo holds
            ' the saldo found for the current grid row, and both are reset after each row.
            Dim Parcela As String = "1"
            Dim CdLancamento As String = "0"
            Dim ValorSaldo As String = "0"
            Dim Sql As String = ""

            ' Resetting the labels to 0 makes every call total from scratch and gives the later
            ' additions a number to start from.
            lbl_VlSaldo_Selecionado.Text = 0
            lbl_VlJuros_Selecionado.Text = 0
            lbl_VlMulta_Selecionado.Text = 0
            lbl_VlSaldo_Total_Selecionado.Text = 0

            ' The branch is chosen by the tab caption text, so any other tab leaves all four
            ' labels at 0.
            Dim sAba As String = tab_Historicos.SelectedTab.Text

            Select Case sAba
                Case "Contas a Receber"
                    'como está mostrando parcelas, não pode somar várias vezes o saldo e multa da mesma ficha
                    Dim lContaReceber As New List(Of String)
                    For Each row As DataGridViewRow In dgv_Contas_AReceber.Rows

                        ' The key joins CD_LANCAMENTO and NR_PARCELA as text, e.g. 15 and 2 give
                        ' "15|2". Each key adds its saldo, interest and penalty only once.
                        Dim contaReceber As String = $"{row.Cells("CD_LANCAMENTO").Value}|{row.Cells("NR_PARCELA").Value}"
                        ' Contains is a linear scan of the keys seen so far; a row whose key is
                        ' already in the list adds nothing.
                        If lContaReceber.Count = 0 OrElse Not lContaReceber.Contains(contaReceber) Then
                            lContaReceber.Add(contaReceber)

                            lbl_VlSaldo_Selecionado.Text += row.Cells("VL_SALDO").Value
                            lbl_VlJuros_Selecionado.Text += row.Cells("VL_JUROS_MENSAL").Value
                            lbl_VlMulta_Selecionado.Text += row.Cells("VL_MULTA_MENSAL").Value
                            ' The total label gets saldo plus interest plus penalty of the same
                            ' row, so it equals the sum of the three other labels.
                            lbl_VlSaldo_Total_Selecionado.Text += row.Cells("VL_SALDO").Value + row.Cells("VL_JUROS_MENSAL").Value + row.Cells("VL_MULTA_MENSAL").Value
                        End If
                    Next

                Case "Contas a Pagar"
                    ' Clears this user's staged rows before staging, so rows left by an earlier
                    ' call cannot be counted again.
                    CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR WHERE CD_USUARIO = " & Codigo_Usuario)

                    For i As Integer = 0 To dgv_Contas_APagar.RowCount - 1
                        ' Parcels are staged only when the launch differs from the one staged
                        ' last. Consecutive grid rows of the same launch reuse the rows already in
                        ' the temporary table.
                        If (CdLancamento <> dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value) Then
                            'carrega saldo juros na tabela temporaria caso a ficha possua mais de uma parcela em aberto
                            Dim rsContasParcelas As New Recordset
                            With rsContasParcelas
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                ' The query is ordered by NR_PARCELA, so the matching below sees
                                ' the parcels in ascending order.
                                Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, VL_SALDO " &
                                        "FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                        "WHERE CD_LANCAMENTO = " & dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value & " ORDER BY NR_PARCELA"
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsContasParcelas, Sql)
                                Sql = ""
                                If .RecordCount > 0 Then
                                    ' CdLancamento is updated only when the launch has parcels, so
                                    ' a launch without parcels is queried again on its next grid
                                    ' row.
                                    CdLancamento = rsContasParcelas.Fields("CD_LANCAMENTO").Value
                                    While Not .EOF
                                        If (CdLancamento = rsContasParcelas.Fields("CD_LANCAMENTO").Value) Then
                                            ' Only parcels numbered consecutively from 1 are
                                            ' staged. For parcels 1, 2 and 4, the code stages 1
                                            ' and 2, then expects 3, so 4 is skipped. For parcels
                                            ' 2 and 3, nothing is staged.
                                            If (rsContasParcelas.Fields("NR_PARCELA").Value = Parcela) Then
                                                Dim rsTemporaria As New Recordset
                                                With rsTemporaria
                                                    .ActiveConnection = CnBanco
                                                    .CursorLocation = CursorLocationEnum.adUseClient
                                                    ' The filter on CD_LANCAMENTO = 0 only serves to
                                                    ' open an updatable dynamic recordset on the
                                                    ' temporary table, so that AddNew can insert into
                                                    ' it.
                                                    Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR WITH (NOLOCK) WHERE (CD_LANCAMENTO = 0)"
                                                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                                    Sql = ""
                                                    .AddNew()
                                                    ' Of the columns set here, this method reads back
                                                    ' only CD_USUARIO, CD_LANCAMENTO, NR_PARCELA,
                                                    ' VL_SALDO and X_GERAR; the others are filled with
                                                    ' fixed values or server dates.
                                                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                                    .Fields("CD_LANCAMENTO").Value = rsContasParcelas.Fields("CD_LANCAMENTO").Value
                                                    .Fields("NR_PARCELA").Value = rsContasParcelas.Fields("NR_PARCELA").Value
                                                    .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                                    .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                                    .Fields("CD_FORNECEDOR").Value = 1
                                                    .Fields("DT_EMISSAO").Value = Funcoes.Busca_DataHora_Servidor(1)
                                                    .Fields("DT_VENCIMENTO").Value = Funcoes.Busca_DataHora_Servidor(1)
                                                    .Fields("DS_ORIGEM").Value = "CR"
                                                    .Fields("NR_DOCUMENTO").Value = 1
                                                    .Fields("NR_PARCELAS").Value = rsContasParcelas.Fields("NR_PARCELA").Value
                                                    .Fields("VL_PARCELA").Value = rsContasParcelas.Fields("VL_SALDO").Value
                                                    .Fields("VL_PAGAMENTO").Value = rsContasParcelas.Fields("VL_SALDO").Value
                                                    .Fields("VL_SALDO").Value = rsContasParcelas.Fields("VL_SALDO").Value
                                                    ' X_GERAR = 0 marks the staged parcel as not yet
                                                    ' counted.
                                                    .Fields("X_GERAR").Value = 0
                                                    .Update()
                                                    .Close()
                                                End With
                                                ' The String is incremented numerically, so "1"
                                                ' becomes "2", the next parcel number to match.
                                                Parcela += 1
                                            End If
                                        End If
                                        rsContasParcelas.MoveNext()
                                    End While
                                End If
                                rsContasParcelas.Close()
                                rsContasParcelas = Nothing
                            End With
                        End If

                        'Soma Juros Mensal, contas a pagar não estão agrupadas
                        Dim rsContasAPagar As New Recordset
                        With rsContasAPagar
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            ' Looks up the staged parcel of this grid row that is still uncounted
                            ' and belongs to the current user.
                            Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, VL_SALDO FROM TMP_FINANCEIRO_CONTAS_APAGAR WHERE CD_LANCAMENTO = " & dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value & " AND X_GERAR = 0 AND CD_USUARIO = " & Codigo_Usuario
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsContasAPagar, Sql)
                            Sql = ""
                            If .RecordCount > 0 Then
                                'Soma saldo de títulos sem desconto pois com desconto estou somando mais de uma vez
                                ValorSaldo = CDbl(ValorSaldo) + CDbl(rsContasAPagar.Fields("VL_SALDO").Value)
                                ' Marking the parcel X_GERAR = 1 keeps a later grid row for the
                                ' same launch and parcel from adding its saldo again.
                                CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CONTAS_APAGAR SET X_GERAR = 1 WHERE CD_LANCAMENTO = " & dgv_Contas_APagar.Rows(i).Cells("CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            End If
                            rsContasAPagar.Close()
                            rsContasAPagar = Nothing
                        End With

                        lbl_VlSaldo_Selecionado.Text = CDbl(lbl_VlSaldo_Selecionado.Text) + CDbl(ValorSaldo)
                        ' Interest is added for every grid row, whether or not a saldo was found.
                        ' The penalty label is not touched in this branch and stays at 0.
                        lbl_VlJuros_Selecionado.Text = CDbl(lbl_VlJuros_Selecionado.Text) + CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_JURO_CP").Value)
                        ' Example: rows for parcels 1 and 2 of launch 15, with saldos 100 and 50
                        ' and interest 3 and 2, give saldo 150, interest 5 and total 155.
                        lbl_VlSaldo_Total_Selecionado.Text = CDbl(lbl_VlSaldo_Total_Selecionado.Text) + (CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_JURO_CP").Value) + CDbl(ValorSaldo))
                        ' Reset so the next row adds only its own saldo, and staging starts again
                        ' from parcel 1.
                        ValorSaldo = "0"
                        Parcela = "1"
                    Next

                    ' Removes this user's staged rows once the totals are done.
                    CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_APAGAR WHERE CD_USUARIO = " & Codigo_Usuario)
            End Select

            ' Runs after either branch, after the labels hold their raw sums.
            Formata_Campos()

            ' Skipped when an exception is thrown, because the Catch block only reports the error.
            Procedures.Loading_Fim(False)

        Catch ex As Exception
            ' The message sent to Trata_Erros carries the exception text, the method name and the
            ' form name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' ***********************
    ' ** Métodos Privados **
    ' ***********************
#Region "Métodos Privados"

#Region "Botões"

    ''' <summary>
    ''' All four budget detail tabs call the same Get_Detalhes_Orcamento when clicked.
    ''' </summary>
    Private Sub tab_Orcamentos_Detalhes_Click(sender As Object, e As EventArgs) Handles tab_Orcamentos_Detalhes.Click
        Get_Detalhes_Orcamento()
    End Sub

    Private Sub tab_Orcamentos_Detalhes_Produtos_Click(sender As Object, e As EventArgs) Handles tab_Orcamentos_Detalhes_Produtos.Click
        Get_Detalhes_Orcamento()
    End Sub

    Private Sub tab_Orcamentos_Detalhes_Servicos_Click(sender As Object, e As EventArgs) Handles tab_Orcamentos_Detalhes_Servicos.Click
        Get_Detalhes_Orcamento()
    End Sub

    Private Sub tab_Orcamentos_Detalhes_Parcelas_Click(sender As Object, e As EventArgs) Handles tab_Orcamentos_Detalhes_Parcelas.Click
        Get_Detalhes_Orcamento()
    End Sub

    Private Sub btnTipoOrcamento_Click(sender As Object, e As EventArgs) Handles btnTipoOrcamento.Click
        Try
            ' Codigo_Pesquisado is zeroed before the dialog opens, so closing it without a choice
            ' leaves 0 and the lookup below is skipped.
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0
            Dim configuracaoPesquisa = New ParametrosPesquisa With {
            .tituloFormulario = "Pesquisa de Codigo de Orçamento"
            }

            'Adicionar colunas
            configuracaoPesquisa.AdicionarColunaGrid("Código", "CD_TIPO_ORCAMENTO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            ' Both columns go through AdicionarColunaGrid with the same flags except the sixth
            ' argument, which is True only for the description column.
            configuracaoPesquisa.AdicionarColunaGrid("Tipo Orçamento", "DS_TIPO_ORCAMENTO", False, 800, True, True, DataGridViewContentAlignment.NotSet)

            configuracaoPesquisa.tabelaPesquisa = "TBL_TIPO_ORCAMENTO"

            'Se pSqlPesquisa estiver vazio, será gerado sql padrão
            configuracaoPesquisa.sqlPesquisa = "SELECT CD_TIPO_ORCAMENTO, DS_TIPO_ORCAMENTO FROM TBL_TIPO_ORCAMENTO"

            ' The dialog is modal, so the check below runs only after it closes.
            Call New frmPesquisaPadraoPraticagem(configuracaoPesquisa, 0).ShowDialog()

            If Variaveis.Codigo_Pesquisado > 0 Then
                ' Passes the chosen code, the table and column names, and the label and text box
                ' used to show the result.
                BuscaNomePesquisaSecundaria(CStr(Variaveis.Codigo_Pesquisado), "TBL_TIPO_ORCAMENTO", lblTipoOrcamento, txtTipoOrcamento,
                                            "DS_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO", "", True, False)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

#End Region


#Region "TextBoxes"
    Private Sub txtTipoOrcamento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoOrcamento.Validating
        ' An empty code clears the description and the error indicator and skips the lookup.
        If txtTipoOrcamento.Text = "" Then
            lblTipoOrcamento.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoOrcamento, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' A typed code goes through the same lookup as a code picked in the dialog.
        BuscaNomePesquisaSecundaria(txtTipoOrcamento.Text, "TBL_TIPO_ORCAMENTO", lblTipoOrcamento, txtTipoOrcamento,
                                            "DS_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO", "", True, False)
    End Sub

    Private Sub txtTipoOrcamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoOrcamento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = System.Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


#End Region

#End Region

#Region "DataGridViewCellEvents"


    Private Sub dgv_Orcamentos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Orcamentos.CellContentClick
        ' Row and column indexes of -1 are header clicks; only the selection column toggles the
        ' tick.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgv_Orcamentos.Columns(e.ColumnIndex).Name = "btnSelecionarOrcamento" Then
            'Marca\Desmarar linha para fazer contas a receber
            dgv_Orcamentos.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not (dgv_Orcamentos.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

            'atualizar o label com o total dos orçamentos
            SomarValorOrcamentoSelecionado(If(dgv_Orcamentos.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = -1, +dgv_Orcamentos.CurrentRow.Cells("VL_TOTAL").Value, -dgv_Orcamentos.CurrentRow.Cells("VL_TOTAL").Value))

            Formata_Campos()
        End If

    End Sub

    Private Sub SomarValorOrcamentoSelecionado(ByVal valorOrcamento As Decimal)
        ' Adds a signed amount to the label's current text, so the label holds a running total of
        ' the ticked budgets.
        lblValorOrcamentos.Text += valorOrcamento

    End Sub


#End Region

End Class
