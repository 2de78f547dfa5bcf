' Handles three jobs on the purchase-order item form. Bulk deletion runs through a separate
' dialog, then the item grid is reloaded, freight is zeroed when Verifica_Frete returns True, and
' a stored procedure recalculates the totals. A semicolon-separated file can be imported by
' pushing each row through the same fill, validate and save path a user would follow. Keystrokes
' and formatting are filtered for the Funrural rate field. The form-level fields
' listaItensImportarArquivo, listaItensNaoImportadosArquivo and
' indexMaterialAjusteManualImportadoArquivo are shared by InserirItensPedido and
' ValidaAjusteManualItemImportadoArquivo, so an import paused for a manual correction can resume
' later.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form


#Region "Exclusão em Massa dos Itens da Ordem de Compra"
    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click

        Try

            frm_Nome = Name

            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' The grid, item data and totals are refreshed after the dialog call returns, so they
            ' reflect whatever the deletion changed.
            Carrega_Grid_Itens()

            Atualiza_Item()

            ' Freight and other charges are cleared both in the database and on the parent form,
            ' so the totals procedure below recalculates without them.
            If Verifica_Frete() Then

                Dim cmdFrete As New ADODB.Command
                cmdFrete.ActiveConnection = CnBanco
                cmdFrete.CommandText = "UPDATE DBO.TBL_COMPRAS_COTACAO SET VL_FRETE = 0, VL_OUTRAS = 0 WHERE CD_COTACAO = ?"
                cmdFrete.Parameters.Append(cmdFrete.CreateParameter("CD_COTACAO", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 50, ed_Ordem_Compra.Text))
                cmdFrete.Execute()

                frm_Compras_Ordem_Compra.txt_VlFrete_NF.Text = "0,00"
                frm_Compras_Ordem_Compra.txt_VlOutras.Text = "0,00"
            End If


            Dim cmdTotal As New ADODB.Command
            cmdTotal.ActiveConnection = CnBanco
            ' The "?" placeholder is bound positionally to the single parameter appended next.
            cmdTotal.CommandText = "EXEC SP_TOTAL_COMPRAS_ORDEM_COMPRA ?"
            cmdTotal.Parameters.Append(cmdTotal.CreateParameter("CD_COTACAO", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 50, frm_Compras_Ordem_Compra.lbl_Cod.Text))
            cmdTotal.Execute()


            Carrega_Totais_Itens()

            Novo(2)


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Importar Itens"
    Private Sub btn_ImportarItens_Click(sender As Object, e As EventArgs) Handles btn_ImportarItens.Click
        Try
            Dim dlgArquivo As New OpenFileDialog()

            ' Both lists are rebuilt on every click, so an earlier import's progress and skip list
            ' are discarded even if the dialog is then cancelled.
            listaItensImportarArquivo = New List(Of ItemOrdemCompraImportarArquivo)

            listaItensNaoImportadosArquivo = New List(Of Integer)

            dlgArquivo.Title = "Selecione o Arquivo de Itens"
            dlgArquivo.Filter = "Arquivo CSV (*.csv)|*.csv|Arquivo Texto (*.txt)|*.txt"

            Dim DialogoResultado As DialogResult = dlgArquivo.ShowDialog()

            If DialogoResultado = DialogResult.OK Then
                Loading_Inicia(False)
                listaItensImportarArquivo = UtilitarioCsv.LerArquivo(Of ItemOrdemCompraImportarArquivo)(dlgArquivo.FileName, False, ";"c)
                Loading_Fim(False)

                ' Confirmation is asked only when rows were read. With zero rows there is no
                ' prompt, the bar gets a maximum of 0 and the insert loop does nothing.
                If listaItensImportarArquivo.Count > 0 AndAlso
                   MsgBox($"Atenção{vbCrLf}Foram encontrados {listaItensImportarArquivo.Count} itens, deseja continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    listaItensImportarArquivo.Clear()
                    listaItensNaoImportadosArquivo.Clear()
                    Exit Sub
                End If

                SetProgressBar(listaItensImportarArquivo.Count)
                InserirItensPedido(listaItensImportarArquivo)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Function ValidaExisteItensAImportarArquivo() As Boolean
        Return (listaItensImportarArquivo IsNot Nothing AndAlso
               listaItensImportarArquivo.Count > 0)
    End Function

    ''' <summary>
    ''' The maximum equals the number of file rows, so each row accounts for one step of the bar.
    ''' </summary>
    Private Sub SetProgressBar(max As Integer)
        ProgressBar.Visible = True
        ProgressBar.Value = 0
        ProgressBar.Maximum = max
    End Sub

    ''' <summary>
    ''' Rows already inserted, or whose material code is in the skip list, are passed over. This
    ''' lets the same list be run again to resume after a pause.
    ''' </summary>
    Private Sub InserirItensPedido(ByRef listaItensImportarArquivo As List(Of ItemOrdemCompraImportarArquivo))
        For Each itemArquivo In listaItensImportarArquivo
            Try
                If Not itemArquivo.ItemInseridoOrdemCompra AndAlso Not listaItensNaoImportadosArquivo.Contains(itemArquivo.CodigoMaterial) Then
                    Novo(1)
                    txt_Produto.Text = itemArquivo.CodigoMaterial
                    txt_NrQuantidade.Text = itemArquivo.Quantidade
                    txt_Produto_Validating(Nothing, Nothing)

                    Gravar(0)
                    ' After the save, errors on the form's error provider mean the row failed. If
                    ' the user chooses to adjust, the row's index is stored and the loop stops,
                    ' leaving the remaining rows for ValidaAjusteManualItemImportadoArquivo.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                        If MsgBox($"Atenção{vbCrLf}Produto com divergência, deseja ajustar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            indexMaterialAjusteManualImportadoArquivo = listaItensImportarArquivo.IndexOf(itemArquivo)
                            Exit For
                        End If

                        listaItensNaoImportadosArquivo.Add(itemArquivo.CodigoMaterial)

                        ' The bar advances by every uninserted row with this code, since the skip
                        ' list will make the loop pass over them. Example: code A appears on three
                        ' uninserted rows, the first fails, the bar gains 3, and the other two add
                        ' nothing.
                        ProgressBar.Increment(listaItensImportarArquivo.Where(Function(x) x.CodigoMaterial = itemArquivo.CodigoMaterial AndAlso
                                                                                          x.ItemInseridoOrdemCompra = False).Count)
                    Else
                        itemArquivo.ItemInseridoOrdemCompra = True

                        ProgressBar.Increment(1)
                    End If


                End If

            Catch ex As Exception
                ' A failing row still advances the bar and stays uninserted, and the loop
                ' continues with the next row.
                ProgressBar.Increment(1)
                Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " &
                            System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
            End Try
        Next

        If listaItensNaoImportadosArquivo.Count > 0 Then
            Dim totalItens As Integer = listaItensNaoImportadosArquivo.Count
            Dim totalItensImportarArquivoNaoInseridoOrdemCompra As Integer = listaItensImportarArquivo.Where(Function(x) x.ItemInseridoOrdemCompra = False).Select(Function(x) x.CodigoMaterial).Distinct.Count

            ' The not-found message shows only when every code still uninserted is in the skip
            ' list. Example: skipped {A,B} with uninserted codes A and B shows it. After a pause
            ' on code C, the counts are 2 versus 3, so it is held back.
            If totalItens = totalItensImportarArquivoNaoInseridoOrdemCompra Then
                MsgBox($"Atenção!{vbCrLf}Produto(s) não encontrado(s):{vbCrLf}{String.Join(", ", listaItensNaoImportadosArquivo.ToArray)}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the paused row as inserted and resets the index to -1 so it cannot be marked twice. It
    ''' then reruns the insert loop over the same list. It does nothing without a list or a stored
    ''' index.
    ''' </summary>
    Private Sub ValidaAjusteManualItemImportadoArquivo(codigoProduto As String)

        If listaItensImportarArquivo IsNot Nothing AndAlso
           listaItensImportarArquivo.Count > 0 AndAlso
           indexMaterialAjusteManualImportadoArquivo <> -1 Then

            ' The indexed overload of Where picks the element at the stored position.
            ' FirstOrDefault gives Nothing if that position is past the end of the list.
            Dim item = listaItensImportarArquivo.Where(Function(itens, index) indexMaterialAjusteManualImportadoArquivo = index).FirstOrDefault

            If item IsNot Nothing Then
                item.ItemInseridoOrdemCompra = True
                ProgressBar.Increment(1)
            End If

            indexMaterialAjusteManualImportadoArquivo = -1

            InserirItensPedido(listaItensImportarArquivo)
        End If

    End Sub
#End Region

#Region "Final dos Itens"

    Private Sub txt_AliquotaFunrural_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AliquotaFunrural.Validating
        Try

            ' Formatting is skipped when the text equals txt_DescCampo.
            If txt_AliquotaFunrural.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()


            Exit Sub

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AliquotaFunrural_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaFunrural.KeyPress
        ' Each typed character is replaced by the character whose code NumerosD returns, given the
        ' key code and the active control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

#End Region


End Class
