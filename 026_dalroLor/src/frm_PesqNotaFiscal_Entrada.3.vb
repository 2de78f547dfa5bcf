' Loads the items, installments and installment payments of the entry invoice highlighted in
' dgv_Pesquisa, and returns the user's choice to the form that opened this search. Pesquisar_Itens
' and Pesquisar_Parcelas each build a WHERE filter from the current row's CD_ENTRADA, pass a
' SELECT to Set_Data_Pesquisa and bind the named result table to their grid through a new
' BindingSource. Pesquisar_Parcelas then calls Pesquisar_Baixa_Parcelas, which filters payments by
' the installment now current. Selecionar branches on Variaveis.frm_Chamou to write codes or
' fields into the calling form, hands multi-row picks to Multi_Selecao, and closes the form. Each
' method shows progress in st_Pesquisa and sends exceptions to Trata_Erros with its own name.
Imports System.Text
Partial Public Class frm_PesqNotaFiscal_Entrada
    Inherits Form

    ''' <summary>
    ''' Fills dgv_Pesquisa_Itens for the current invoice; with an empty header grid the filter
    ''' becomes CD_ENTRADA = 0, so the items grid is still rebound to a fresh result instead of
    ''' keeping the previous invoice's rows.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim Ds_Item As New DataSet
            Dim Bs_Item As New BindingSource
            Dim Complemento_Where As String

            If dgv_Pesquisa.RowCount <= 0 Then
                Complemento_Where = "(CD_ENTRADA = 0)"
            Else
                ' The cell value is concatenated straight into the SQL text, e.g. code 123 gives
                ' "(CD_ENTRADA = 123)".
                Complemento_Where = "(CD_ENTRADA = " & dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            ' Lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            ' VL_LIQUIDO is computed by the server as total minus discount, e.g. 100.00 with a
            ' 15.00 discount shows 85.00.
            Set_Data_Pesquisa("SELECT CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, CD_CME, DS_CME, " &
                                     "AL_MARGEM_SUBST, NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO, VL_UNITARIO_CONVERTIDO, " &
                                     "VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO " &
                                     "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                     "WHERE (" & Complemento_Where & ") " &
                                     "ORDER BY CD_ENTRADA",
                                     Ds_Item,
                                     "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                     0)

            Bs_Item.DataSource = Ds_Item
            ' The table is looked up by the same name passed to Set_Data_Pesquisa; if no such
            ' table exists Tables returns Nothing, TableName throws and the Catch reports it.
            Bs_Item.DataMember = Ds_Item.Tables("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS").TableName
            dgv_Pesquisa_Itens.DataSource = Bs_Item

            ' A value of 1 reorders the bound rows by item descending on the BindingSource; any
            ' other value leaves the order the query returned.
            If Nr_Ordem_Itens = 1 Then
                Bs_Item.Sort = "CD_ITEM DESC"
            End If

            ' The format is "n" plus the decimal count, e.g. 3 gives "n3" and shows 1234.5 as
            ' 1,234.500 in the current culture; the grid must already define each named column or
            ' setting its style throws.
            Dim Sb_Formato As New StringBuilder
            If nrDecimaisQtdEntrada > 0 Then
                Sb_Formato.Append("n")
                Sb_Formato.Append(nrDecimaisQtdEntrada)
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").DefaultCellStyle.Format = Sb_Formato.ToString
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_CONVERTIDA").DefaultCellStyle.Format = Sb_Formato.ToString
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_IMPORTAR_ITEM").DefaultCellStyle.Format = Sb_Formato.ToString
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_FATURADA_ITEM").DefaultCellStyle.Format = Sb_Formato.ToString
                dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_SALDO_ITEM").DefaultCellStyle.Format = Sb_Formato.ToString
                ' Clearing keeps the unit-price format below from being appended to this one,
                ' which would otherwise produce something like "n3n4".
                Sb_Formato.Clear()
            End If

            ' A count of zero or less leaves the column's existing format untouched.
            If nrDecimaisVlUnitarioEntrada > 0 Then
                Sb_Formato.Append("n")
                Sb_Formato.Append(nrDecimaisVlUnitarioEntrada)
                dgv_Pesquisa_Itens.Columns("VL_UNITARIO_CONVERTIDO").DefaultCellStyle.Format = Sb_Formato.ToString
                Sb_Formato.Clear()
            End If

            Complemento_Where = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for payable titles, filtered on CD_ENTRADA_COMPRA; the alias CD_LANCAMENTO_CP
    ''' is the name Pesquisar_Baixa_Parcelas reads from the installment grid.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()
        Try
            Dim Ds_Parcela As New DataSet
            Dim Bs_Parcela As New BindingSource
            Dim Complemento_Where As String

            If dgv_Pesquisa.RowCount <= 0 Then
                Complemento_Where = "(CD_ENTRADA_COMPRA = 0)"
            Else
                Complemento_Where = "(CD_ENTRADA_COMPRA = " & dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Set_Data_Pesquisa("SELECT CD_ENTRADA_COMPRA AS CD_ENTRADA, CD_LANCAMENTO AS CD_LANCAMENTO_CP, DT_VENCIMENTO, NR_PARCELA, " &
                                     "VL_PARCELA, VL_SALDO " &
                                     "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA " &
                                     "WHERE (" & Complemento_Where & ") " &
                                     "GROUP BY CD_ENTRADA_COMPRA, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA, VL_SALDO, CD_LANCAMENTO",
                                     Ds_Parcela,
                                     "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA",
                                     0)

            Bs_Parcela.DataSource = Ds_Parcela
            Bs_Parcela.DataMember = Ds_Parcela.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA").TableName
            dgv_Pesquisa_Parcela.DataSource = Bs_Parcela

            Complemento_Where = String.Empty
            ' Runs after the new binding so the payment lookup uses the freshly loaded current
            ' installment, not the previous invoice's.
            Pesquisar_Baixa_Parcelas()
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unbinds the payments grid and returns when there are no installments.
    ''' </summary>
    Private Sub Pesquisar_Baixa_Parcelas()
        Try
            If dgv_Pesquisa_Parcela.RowCount <= 0 Then
                dgv_Pesquisa_Parcela_Baixa.DataSource = Nothing
                Exit Sub
            End If

            Dim Ds_Parcela_Baixa As New DataSet
            Dim Bs_Parcela_Baixa As New BindingSource
            Dim Complemento_Where As String

            ' Payments are matched on both launch code and installment number, e.g. launch 500,
            ' installment 2 gives "(CD_LANCAMENTO = 500) AND (NR_PARCELA = 2)"; the number comes
            ' from the cell named NR_PARCELA_PARCELAS.
            Complemento_Where = "(CD_LANCAMENTO = " & dgv_Pesquisa_Parcela.CurrentRow.Cells("CD_LANCAMENTO_CP").Value &
                                ") AND (NR_PARCELA = " & dgv_Pesquisa_Parcela.CurrentRow.Cells("NR_PARCELA_PARCELAS").Value & ")"

            st_Pesquisa.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            ' VL_LIQUIDO adds interest and subtracts discount, e.g. 200 + 5 - 10 = 195.
            Set_Data_Pesquisa("SELECT DT_PAGAMENTO, VL_PAGAMENTO, VL_DESCONTO, VL_JURO, " &
                                     "VL_PAGAMENTO + VL_JURO - VL_DESCONTO AS VL_LIQUIDO " &
                                     "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " &
                                     "WHERE (" & Complemento_Where & ")",
                                     Ds_Parcela_Baixa,
                                     "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS",
                                     0)

            Bs_Parcela_Baixa.DataSource = Ds_Parcela_Baixa
            Bs_Parcela_Baixa.DataMember = Ds_Parcela_Baixa.Tables("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS").TableName
            dgv_Pesquisa_Parcela_Baixa.DataSource = Bs_Parcela_Baixa

            Complemento_Where = String.Empty
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for the label-printing caller; for any other caller it just closes the form.
    ''' Selecionar calls it only when more than one row is selected.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            Dim Nr_Linha As Integer = 0

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Select Case Variaveis.frm_Chamou
                Case "frm_Materiais_Etiquetas_NotaFiscal_Entrada"
                    frm_Materiais_Etiquetas.txt_NFEntrada.Text = ""
                    ' Rows are visited in grid order, not click order, so selecting rows with
                    ' codes 10 and 12 yields "10;12;".
                    For Nr_Linha = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(Nr_Linha).Selected = True Then
                            frm_Materiais_Etiquetas.txt_NFEntrada.Text = frm_Materiais_Etiquetas.txt_NFEntrada.Text & dgv_Pesquisa.Rows(Nr_Linha).Cells("CD_ENTRADA").Value & ";"
                            frm_Materiais_Etiquetas.lbl_NFEntrada.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    ' Drops the trailing semicolon, turning "10;12;" into "10;12"; at least one
                    ' code exists because the caller requires more than one selected row.
                    frm_Materiais_Etiquetas.txt_NFEntrada.Text = Mid(frm_Materiais_Etiquetas.txt_NFEntrada.Text, 1, Len(frm_Materiais_Etiquetas.txt_NFEntrada.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
            End Select

            ' Closes for every caller, including those that matched no Case.
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the chosen invoice to the caller named in Variaveis.frm_Chamou; most cases just set
    ''' Codigo_Pesquisado. Any Exit Sub inside a case skips the Close at the end, so the form stays
    ''' open for another try.
    ''' </summary>
    Private Sub Selecionar()
        Try
            Dim nrLinhas As Integer = 0
            Dim nrColunas As Long = 0

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            Select Case Variaveis.frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value

                Case "frm_Custos_Desdobramentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value

                Case "frm_Outras_Notas_Importar_Dados_Automaticos"
                    ' Commits a pending checkbox edit so the X_IMPORTAR_NF values read in the loop
                    ' are current.
                    dgv_Pesquisa.EndEdit()

                    Atualizar_Item_Devolucao_Parcial(dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value)
                    dgv_Pesquisa_Itens.EndEdit()

                    ' Each row with X_IMPORTAR_NF equal to 1 is processed in turn; DBNull cells
                    ' are skipped before the comparison.
                    For nrLinhas = 0 To dgv_Pesquisa.Rows.Count - 1
                        If IsDBNull(dgv_Pesquisa.Rows(nrLinhas).Cells("X_IMPORTAR_NF").Value) = False Then
                            If dgv_Pesquisa.Rows(nrLinhas).Cells("X_IMPORTAR_NF").Value = 1 Then
                                dgv_Pesquisa.Rows(nrLinhas).Selected = True

                                ' Only status 2 may be returned; the first other status aborts the
                                ' whole loop, and codes already appended to the Tag for earlier
                                ' rows stay there.
                                If dgv_Pesquisa.Rows(nrLinhas).Cells("CD_STATUS").Value <> 2 Then
                                    MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE DEVOLUÇÃO!",
                                            MsgBoxStyle.Exclamation,
                                            My.Application.Info.Title)
                                    Exit Sub
                                Else
                                    ' The item-level deletion runs both before and after the
                                    ' quantity update, and only when the items grid is visible.
                                    If dgv_Pesquisa_Itens.Visible = True Then
                                        Excluir_Item_Devolucao_Parcial(dgv_Pesquisa.Rows(nrLinhas).Cells("CD_ENTRADA").Value)
                                    End If

                                    ' Each item row's quantity to import is compared with its
                                    ' balance, e.g. 5 against 3 aborts; the check reads
                                    ' dgv_Pesquisa_Itens as it stands, the same rows for every
                                    ' marked invoice.
                                    If X_Validar_Saldo_Importacao Then
                                        For nrColunas = 0 To dgv_Pesquisa_Itens.RowCount - 1
                                            If CDbl(dgv_Pesquisa_Itens.Rows(nrColunas).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value) >
                                               CDbl(dgv_Pesquisa_Itens.Rows(nrColunas).Cells("NR_QUANTIDADE_SALDO_ITEM").Value) Then
                                                MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine &
                                                       "Produto: " & dgv_Pesquisa_Itens.Rows(nrColunas).Cells("CD_MATERIAL_ITEM").Value & " - " &
                                                       dgv_Pesquisa_Itens.Rows(nrColunas).Cells("DS_MATERIAL_ITEM").Value & vbNewLine &
                                                       "Quantidade Importar: " & dgv_Pesquisa_Itens.Rows(nrColunas).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value & vbNewLine &
                                                       "Quantidade Saldo: " & dgv_Pesquisa_Itens.Rows(nrColunas).Cells("NR_QUANTIDADE_SALDO_ITEM").Value,
                                                       MsgBoxStyle.Exclamation,
                                                       My.Application.Info.Title)
                                                Exit Sub
                                            End If
                                        Next
                                    End If

                                    Atualizar_Quantidades_Devolucao(dgv_Pesquisa.Rows(nrLinhas).Cells("CD_ENTRADA").Value, False)

                                    If dgv_Pesquisa_Itens.Visible = True Then
                                        Excluir_Item_Devolucao_Parcial(dgv_Pesquisa.Rows(nrLinhas).Cells("CD_ENTRADA").Value)
                                    End If

                                    ' The text box always receives the current row's code, while
                                    ' the Tag gathers every imported code ending in "#", e.g.
                                    ' "10#12#".
                                    frm_Outras_Notas.ed_Lancamento_Faturamento.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
                                    frm_Outras_Notas.Tag = frm_Outras_Notas.Tag & dgv_Pesquisa.Rows(nrLinhas).Cells("CD_ENTRADA").Value & "#"
                                    dgv_Pesquisa.Rows(nrLinhas).Selected = False
                                End If
                            End If
                        End If
                    Next

                    ' An empty Tag after the loop means no row was marked for import, so the form
                    ' stays open.
                    If Trim(frm_Outras_Notas.Tag) = "" Then
                        MsgBox("NENHUM LANÇAMENTO FOI SELECIONADO!" + vbNewLine +
                               "MARQUE A OPÇÃO DE IMPORTAR.",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)
                        Exit Sub
                    End If

                Case "frm_Outras_Notas_Transferencia"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value

                Case "frm_Materiais_Etiquetas"
                    frm_Materiais_Etiquetas.txt_NFEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
                    ' Pads the document number to seven digits, e.g. 4521 becomes "0004521".
                    frm_Materiais_Etiquetas.lbl_NFEntrada.Text = "Nota Fiscal Nr.: " + Format(CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value), "0000000")
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_Lancamentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
                    frm_Importar_Lancamentos.Get_Notas_Compras()
                    ' No is the default button; Yes reruns the search and exits without closing so
                    ' another launch can be picked.
                    If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                        Pesquisar()
                        Exit Sub
                    End If

                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.txt_NrDocumento.Text = dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoFilial = dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEmpresa = dgv_Pesquisa.CurrentRow.Cells("CD_EMPRESA").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoLancamento = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.tipoDocumento = dgv_Pesquisa.CurrentRow.Cells("DS_ESPECIE").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEntidade = dgv_Pesquisa.CurrentRow.Cells("CD_FORNECEDOR").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.descricaoEntidade = dgv_Pesquisa.CurrentRow.Cells("DS_FORNECEDOR").Value

                Case "frm_Compras_Manutencao_Markup"
                    frm_Compras_Manutencao_Markup.txt_NotaFiscal.Text = dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value
                    dgv_Pesquisa.EndEdit()

                    ' Joins the codes of rows whose import box is checked, treating DBNull as
                    ' unchecked, e.g. "10,12"; the EndEdit above makes a just-clicked box count.
                    frm_Compras_Manutencao_Markup.listaCdEntrada = String.Join(",", From cdEntrada As DataGridViewRow In dgv_Pesquisa.Rows Where CBool(If(Not IsDBNull(cdEntrada.Cells("X_IMPORTAR_NF").Value), cdEntrada.Cells("X_IMPORTAR_NF").Value, False)) Select cdEntrada.Cells("CD_ENTRADA").Value)

                Case "frm_Materiais_Etiquetas_NotaFiscal_Entrada"
                    ' With several selected rows, Multi_Selecao builds a semicolon list; a single
                    ' pick copies only the current row's code.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Call Multi_Selecao()
                    Else
                        frm_Materiais_Etiquetas.txt_NFEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_ENTRADA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    End If
            End Select

            ' Hides the import checkbox column on every path that reaches the close.
            dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = False
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
