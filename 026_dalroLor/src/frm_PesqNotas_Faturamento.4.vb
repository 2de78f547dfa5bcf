' Ends a search by handing the chosen invoice launch back to the form named in frm_Chamou, and
' then closing. Many callers only get CD_LANCAMENTO in Codigo_Pesquisado. Others have text boxes,
' labels or public fields set directly on their form instances. The return-import path first
' checks status, inactive materials and item quantities against balance. It then writes into
' frm_Outras_Notas, collecting launch codes in its Tag. Any exception is sent to Trata_Erros with
' the method name, and every early Exit Sub leaves this form open so the user can correct the
' selection.
Imports System.Data.Odbc
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports nMivorio.TabOrder
Imports System.Data.SqlClient

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' Reads the current row, or the rows marked for import, and pushes the result to the caller.
    ''' Me.Close at the end runs only when no branch exited early.
    ''' </summary>
    Private Sub Selecionar()
        Try

            ' With no rows there is no CurrentRow to read, so the sub stops before any branch can
            ' dereference it, and the form stays open.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... " & "Selecionando Dados."
            ' DoEvents lets the status text repaint before the synchronous work below blocks the
            ' UI thread.
            Application.DoEvents()

            ' A caller name that matches no Case skips straight to hiding the import column and
            ' closing.
            Select Case frm_Chamou
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe", "frm_Notas_Faturamento_Simplificado"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                Case "frm_Custos_Desdobramentos"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                Case "frm_Notas_Faturamento_Contabil"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                Case "frm_Outras_Notas_Importar_Dados_Automaticos"

                    ' True takes the single-launch path based on CurrentRow. False takes the batch
                    ' path over every row whose X_IMPORTAR_NF checkbox is 1.
                    If X_Simples_Remessa = True Then
                        ' Only status 2 is accepted for a return. Any other status warns and
                        ' aborts without touching frm_Outras_Notas.
                        If dgv_Pesquisa.CurrentRow.Cells("CD_STATUS").Value <> 2 Then
                            MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE DEVOLUÇÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If

                        ' Scans every item row and stops at the first one whose quantity to import
                        ' exceeds its balance. For example, import 5 against balance 3 blocks,
                        ' while 3 against 3 passes.
                        For I As Long = 0 To dgv_Pesquisa_Itens.RowCount - 1
                            If CDbl(dgv_Pesquisa_Itens.Rows(I).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value) > CDbl(dgv_Pesquisa_Itens.Rows(I).Cells("NR_QUANTIDADE_SALDO_ITEM").Value) Then
                                MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine &
                                       "Produto: " & dgv_Pesquisa_Itens.Rows(I).Cells("CD_MATERIAL_ITEM").Value & " - " & dgv_Pesquisa_Itens.Rows(I).Cells("DS_MATERIAL_ITEM").Value & vbNewLine &
                                       "Quantidade Importar: " & dgv_Pesquisa_Itens.Rows(I).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value & vbNewLine &
                                       "Quantidade Saldo: " & dgv_Pesquisa_Itens.Rows(I).Cells("NR_QUANTIDADE_SALDO_ITEM").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                        Next I

                        ' When the item grid is visible, a False result from
                        ' Excluir_Item_Devolucao_Parcial aborts before the launch code is written
                        ' to the caller.
                        If dgv_Pesquisa_Itens.Visible Then
                            If Excluir_Item_Devolucao_Parcial(dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value) = False Then
                                Exit Sub
                            End If
                        End If

                        frm_Outras_Notas.ed_Lancamento_Faturamento.Text = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                    Else
                        ' Commits any pending cell edit so the checkbox the user just clicked is
                        ' already in X_IMPORTAR_NF when the loop reads it.
                        dgv_Pesquisa.EndEdit()

                        For I As Integer = 0 To dgv_Pesquisa.Rows.Count - 1
                            ' DBNull is tested first because comparing a DBNull cell with 1 would
                            ' raise an exception.
                            If IsDBNull(dgv_Pesquisa.Rows(I).Cells("X_IMPORTAR_NF").Value) = False Then
                                If dgv_Pesquisa.Rows(I).Cells("X_IMPORTAR_NF").Value = 1 Then
                                    dgv_Pesquisa.Rows(I).Selected = True

                                    ' The same status-2 rule as the single path. One bad marked
                                    ' row aborts the whole batch, including rows after it.
                                    If dgv_Pesquisa.Rows(I).Cells("CD_STATUS").Value <> 2 Then
                                        MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE DEVOLUÇÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Exit Sub
                                    End If

                                    ' The launch code is passed through CLng before being
                                    ' interpolated, so only a numeric value reaches the query
                                    ' text.
                                    Dim ListaMateriaisAlterados = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery($"SELECT CD_MATERIAL FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_PESQUISA WHERE CD_LANCAMENTO = {CLng(dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value)}")
                                    Dim listaMateriaisInativos As New List(Of String)

                                    For Each item In ListaMateriaisAlterados
                                        Dim material = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery($"SELECT CD_MATERIAL, X_ATIVO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = {CLng(item.CD_MATERIAL)}")

                                        ' A material the query does not find (Nothing) is not
                                        ' counted as inactive. Only an existing record with
                                        ' X_ATIVO False is listed.
                                        If Not IsNothing(material) AndAlso material.X_ATIVO = False Then
                                            listaMateriaisInativos.Add(item.CD_MATERIAL.ToString())
                                        End If
                                    Next

                                    ' Answering No skips only this launch via Continue For, and
                                    ' the remaining marked rows are still processed.
                                    If listaMateriaisInativos.Any AndAlso MsgBox($"Foram identificados produtos inativos!{vbNewLine}" &
                                                                                 $"Produtos: {String.Join(", ", listaMateriaisInativos)}{vbNewLine}" &
                                                                                 "Deseja continuar o processo?", vbYesNo + vbExclamation, My.Application.Info.Title) = vbNo Then
                                        Continue For
                                    End If

                                    If dgv_Pesquisa_Itens.Visible Then
                                        ' Here the return value is discarded. The quantity check
                                        ' below and the second call before writing decide whether
                                        ' this launch goes on.
                                        Call Excluir_Item_Devolucao_Parcial(dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value)
                                    End If

                                    ' The same quantity-over-balance check runs against the item
                                    ' grid as it currently stands. The message also names the
                                    ' launch's document number so the user can tell which marked
                                    ' row failed.
                                    For J As Long = 0 To dgv_Pesquisa_Itens.RowCount - 1
                                        If CDbl(dgv_Pesquisa_Itens.Rows(J).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value) > CDbl(dgv_Pesquisa_Itens.Rows(J).Cells("NR_QUANTIDADE_SALDO_ITEM").Value) Then
                                            MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" & vbNewLine &
                                                   "Documento: " & dgv_Pesquisa.Rows(I).Cells("NR_DOCUMENTO").Value & vbNewLine &
                                                   "Produto: " & dgv_Pesquisa_Itens.Rows(J).Cells("CD_MATERIAL_ITEM").Value & " - " & dgv_Pesquisa_Itens.Rows(J).Cells("DS_MATERIAL_ITEM").Value & vbNewLine &
                                                   "Quantidade Importar: " & dgv_Pesquisa_Itens.Rows(J).Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value & vbNewLine &
                                                   "Quantidade Saldo: " & dgv_Pesquisa_Itens.Rows(J).Cells("NR_QUANTIDADE_SALDO_ITEM").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                            Exit Sub
                                        End If
                                    Next J

                                    ' Runs only after the status, inactive-material and quantity
                                    ' checks have passed for this launch.
                                    Call Atualizar_Quantidades_Devolucao(dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value, False)

                                    If dgv_Pesquisa_Itens.Visible Then
                                        ' Unlike the call above, a False result here stops the
                                        ' batch. Launches already written to frm_Outras_Notas.Tag
                                        ' stay there.
                                        If Excluir_Item_Devolucao_Parcial(dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value) = False Then
                                            Exit Sub
                                        End If
                                    End If

                                    frm_Outras_Notas.ed_Lancamento_Faturamento.Text = dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value
                                    ' ed_Lancamento_Faturamento keeps only the last launch, while
                                    ' Tag accumulates all of them, each followed by '#'. For
                                    ' example, launches 10 and 25 appended to an empty Tag give
                                    ' "10#25#".
                                    frm_Outras_Notas.Tag = frm_Outras_Notas.Tag & dgv_Pesquisa.Rows(I).Cells("CD_LANCAMENTO").Value & Chr(35)

                                    ' Clears the temporary selection set when this row was picked
                                    ' up.
                                    dgv_Pesquisa.Rows(I).Selected = False

                                End If
                            End If
                        Next I

                        ' A blank Tag means no row was marked, or every marked one was skipped.
                        ' The user is warned and the form stays open.
                        If Trim(frm_Outras_Notas.Tag) = "" Then
                            MsgBox("NENHUM LANÇAMENTO FOI SELECIONADO!" & vbNewLine &
                                   "MARQUE A OPÇÃO DE IMPORTAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If

                    End If

                Case "frm_Importar_Lancamentos"

                    ' More than one selected row is handed to Multi_Selecao. Otherwise the current
                    ' row alone is returned.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Call Multi_Selecao()

                    Else
                        Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                        'carregar os dados das notas de faturamento digitadas
                        frm_Importar_Lancamentos.Get_Notas_Faturamento()

                        If MsgBox("Importar Outro Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' Narrows the filter so the launch just imported is not offered again.
                            ' For example, launch 123 appends " AND (CD_LANCAMENTO <> 123)".
                            ' Pesquisar then reloads the grid, and Exit Sub keeps the form open
                            ' for the next choice.
                            Filtro_Importacao = Filtro_Importacao & " AND (CD_LANCAMENTO <> " & dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value & ")"

                            Call Pesquisar()

                            Exit Sub
                        End If
                    End If

                Case "frm_Materiais_Etiquetas"
                    frm_Materiais_Etiquetas.txt_NFVenda.Text = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                    If IsDBNull(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value) = False Then
                        ' Pads the document number to seven digits, so 4521 shows as "Nota Fiscal
                        ' Nr.: 0004521". A null document shows seven zeros.
                        frm_Materiais_Etiquetas.lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value), "0000000")
                    Else
                        frm_Materiais_Etiquetas.lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"
                    End If

                    ' Provider_Erro is called for the filled text box with an empty message.
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFVenda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    ' Sends a Tab keystroke after the field is filled.
                    SendKeys.Send("{TAB}")

                Case "frm_Financeiro_Cheques_Recebidos", "frm_Financeiro_Cheques_Recebidos_Documento_NF"
                    frm_Financeiro_Cheques_Recebidos.txt_NFVenda.Text = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                    If IsDBNull(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value) = False Then
                        frm_Financeiro_Cheques_Recebidos.lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value), "0000000")
                    Else
                        frm_Financeiro_Cheques_Recebidos.lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos.txt_NFVenda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    ' The Tab keystroke is sent only when X_Pesquisa_Nome_Digitado is False.
                    If X_Pesquisa_Nome_Digitado = False Then
                        SendKeys.Send("{TAB}")
                    End If

                Case "frm_NotaFiscal_Entrada"
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                Case "frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento"
                    ' Copies document number, total, branch, company, launch, species and customer
                    ' into the caller's public fields in one step. Nothing is returned through
                    ' Codigo_Pesquisado on this path.
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.txt_NrDocumento.Text = dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.Vl_Documento = dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoFilial = dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEmpresa = dgv_Pesquisa.CurrentRow.Cells("CD_EMPRESA").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoLancamento = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.tipoDocumento = dgv_Pesquisa.CurrentRow.Cells("DS_ESPECIE").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.codigoEntidade = dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
                    frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento.descricaoEntidade = dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value

                Case "frm_Materiais_Etiquetas_NotaFiscal_Venda"

                    ' Same multi-row rule as frm_Importar_Lancamentos. Only the single-row case
                    ' fills the label form's text box.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Call Multi_Selecao()

                    Else
                        frm_Materiais_Etiquetas.txt_NFVenda.Text = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_NFVenda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        SendKeys.Send("{TAB}")
                    End If

            End Select

            '***************************************************
            'RETORNANDO 
            '***************************************************
            dgv_Pesquisa.Columns("X_IMPORTAR_NF").Visible = False

            ' Reached only after a branch completes without Exit Sub. Every validation failure
            ' above leaves the search open.
            Me.Close()

        Catch ex As Exception
            ' The reflected method name tells which procedure raised the exception in the shared
            ' error handler.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
