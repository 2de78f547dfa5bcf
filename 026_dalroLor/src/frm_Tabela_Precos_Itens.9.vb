' Imports price table items from a semicolon-separated CSV or TXT file by driving the form's own
' entry flow for each row: `Novo(1)` resets the entry, the product code goes into `txt_Produto`,
' its validation runs, the unit price goes into `txt_VlUnitario`, and `Gravar(0)` saves. The row
' list, the list of rejected product codes, the stored index of the row held for manual adjustment
' and `ProgressBar` are form fields shared by these methods. When a row fails validation and the
' user chooses to adjust it, the loop stops there. `ValidaAjusteManualItemImportadoArquivo` later
' marks that row done and reruns the loop, which skips rows already inserted or whose code was
' rejected.
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
Imports Mivorio.Empresarial.Entities.Estoque.TabelaPreco

Partial Public Class frm_Tabela_Precos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only shows the expected 17-field layout to the user; nothing here drives the parsing.
    ''' </summary>
    Private Sub btnExemploLayoutComplato_Click(sender As Object, e As EventArgs) Handles btnExemploLayoutComplato.Click
        Dim msg As New Text.StringBuilder
        msg.AppendLine("Layout Importação Tabela de Preços")
        msg.AppendLine(Environment.NewLine)
        msg.AppendLine("1º Campo: Código da Tabela de Preço (Máximo de Nove [ 9 ] Dígitos).")
        msg.AppendLine("2º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos).")
        msg.AppendLine("3º Campo: Descrição/Nome do Produto (Máximo de Duzentos [ 200 ] Caracteres).")
        msg.AppendLine("4º Campo: Unidade de Venda do Produto (Máximo de Cinco [ 5 ] Caracteres).")
        msg.AppendLine("5º Campo: Código da Forma de Pagamento se Utilizar(Máximo de Nove [ 9 ] Dígitos).")
        msg.AppendLine("6º Campo: Valor de Venda (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("7° Campo: Código da Carteira se Utilizar (Máximo de Quatro [ 4 ] Dígitos).")
        msg.AppendLine("8° Campo: Código da Moeda se Utilizar (Máximo de Quatro [ 4 ] Dígitos).")
        msg.AppendLine("9° Campo: % Comissão se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("10° Campo: Valor Custo se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("11° Campo: Valor Margem se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("12° Campo: % Lucro Estimado se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("13° Campo: % Lucro Mínimo Estimado se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("14° Campo: Valor Base Tabela se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine("15° Campo: Desconto Adicional se Utilizar (Máximo de Cinquenta [ 50 ] Caracteres).")
        msg.AppendLine("16° Campo: Desconto Promocional se Utilizar (Máximo de Cinquenta [ 50 ] Caracteres).")
        msg.AppendLine("17° Campo: Valor Mínimo Tabela se Utilizar (Máximo de Duas [ 2 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ]).")
        msg.AppendLine(Environment.NewLine)
        msg.AppendLine("Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ].")

        MsgBox(msg.ToString, MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

    Private Sub btn_ImportarItens_Click(sender As Object, e As EventArgs) Handles btn_ImportarItens.Click
        Try
            Dim imp_Dialog As New OpenFileDialog
            ' Both lists are recreated on every click, even if the dialog is then cancelled, so
            ' any pending import and pending manual adjustment are dropped.
            listaItensImportarArquivo = New List(Of ItemTabelaPrecoImportarArquivo)
            listaItensNaoImportadosArquivo = New List(Of Integer)

            imp_Dialog.Title = "Selecione o Arquivo de Itens"
            imp_Dialog.Filter = "Arquivo CSV (*.csv)|*.csv|Arquivo Texto (*.txt)|*.txt"
            If imp_Dialog.ShowDialog() = DialogResult.OK Then
                Loading_Inicia(False)
                listaItensImportarArquivo = UtilitarioCsv.LerArquivo(Of ItemTabelaPrecoImportarArquivo)(imp_Dialog.FileName, False, ";"c)
                Loading_Fim(False)

                If listaItensImportarArquivo.Count > 0 Then
                    ' The optional deletion uses the table code in `ed_Tabela`; a non-numeric
                    ' value makes `CInt` throw, and the `Catch` handles it.
                    If MsgBox("Atenção" + vbNewLine + "Deseja realizar a exclusão dos itens da Tabela de Preços?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Call _tabelaPrecoServico.ExcluirItensTabelaPreco(CInt(ed_Tabela.Text))
                        Call Carrega_Grid_Itens()
                    End If

                    ' Declining empties both lists, so `ValidaExisteItensAImportarArquivo` returns
                    ' False afterwards.
                    If MsgBox("Atenção" + vbNewLine + String.Format("Foram encontrados {0} itens, deseja continuar?", listaItensImportarArquivo.Count), vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then
                        listaItensImportarArquivo.Clear()
                        listaItensNaoImportadosArquivo.Clear()
                        Exit Sub
                    End If
                End If

                ' With zero rows read, the bar gets maximum 0 and the loop below does nothing.
                SetProgressBar(listaItensImportarArquivo.Count)
                InserirItensPedido(listaItensImportarArquivo)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True only while a read file still has rows loaded, meaning an import is pending.
    ''' </summary>
    Private Function ValidaExisteItensAImportarArquivo() As Boolean
        Return (listaItensImportarArquivo IsNot Nothing AndAlso listaItensImportarArquivo.Count > 0)
    End Function

    Private Sub SetProgressBar(max As Integer)
        ProgressBar.Visible = True
        ProgressBar.Value = 0
        ProgressBar.Maximum = max
    End Sub

    ''' <summary>
    ''' The parameter has the same name as the form field and is passed that field, so flags set
    ''' here change the shared rows.
    ''' </summary>
    Private Sub InserirItensPedido(ByRef listaItensImportarArquivo As List(Of ItemTabelaPrecoImportarArquivo))
        For Each itens As ItemTabelaPrecoImportarArquivo In listaItensImportarArquivo
            Try
                ' Skips rows already saved and every row whose product code the user has already
                ' rejected.
                If Not itens.ItemInseridoTabelaPreco AndAlso Not listaItensNaoImportadosArquivo.Contains(itens.CodigoMaterial) Then
                    Call Novo(1)

                    txt_Produto.Text = CStr(itens.CodigoMaterial)
                    ' The validation handler is called directly with `Nothing` arguments, so the
                    ' product is loaded as if the user had left the field.
                    Call txt_Produto_Validating(Nothing, Nothing)

                    txt_VlUnitario.Text = CStr(itens.ValorUnitario)
                    Gravar(0)

                    ' Errors left in the `ErrorProvider` after saving mean the row did not pass
                    ' validation.
                    If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                        If MsgBox("Atenção" + vbNewLine + "Produto com divergência, deseja ajustar?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                            ' The row stays on screen for manual correction, and its index is kept
                            ' so the loop can resume. The bar is not advanced for it.
                            indexMaterialAjusteManualImportadoArquivo = listaItensImportarArquivo.IndexOf(itens)

                            Exit For
                        Else
                            listaItensNaoImportadosArquivo.Add(itens.CodigoMaterial)
                            ' Rejecting a code advances the bar by every pending row with that
                            ' code, because all of them will now be skipped. For example, if code
                            ' 15 is in three pending rows, the bar moves by 3 at once.
                            ProgressBar.Increment(listaItensImportarArquivo.Where(Function(x) x.CodigoMaterial = itens.CodigoMaterial AndAlso Not x.ItemInseridoTabelaPreco).Count())
                        End If
                    Else
                        itens.ItemInseridoTabelaPreco = True
                        ProgressBar.Increment(1)
                    End If
                End If
            Catch ex As Exception
                ' A row that throws counts toward progress but stays uninserted, so a later resume
                ' tries it again.
                ProgressBar.Increment(1)
            End Try
        Next

        If listaItensNaoImportadosArquivo.Count > 0 Then
            ' The message appears only when the rejected codes cover every distinct code among the
            ' uninserted rows. Example: rejected {15, 22} and pending codes 15, 15, 22 give 2 = 2,
            ' so it is shown. A row with code 30 held for adjustment makes the count 3, so it is
            ' not shown.
            If listaItensNaoImportadosArquivo.Count = listaItensImportarArquivo.Where(Function(x) Not x.ItemInseridoTabelaPreco).Select(Function(x) x.CodigoMaterial).Distinct().Count() Then
                MsgBox("Atenção!" + vbNewLine + "Produto(s) não encontrado(s):" + vbNewLine + String.Join(", ", listaItensNaoImportadosArquivo.ToArray()), vbExclamation, My.Application.Info.Title)
            End If
        End If
    End Sub

    Private Sub ValidaAjusteManualItemImportadoArquivo(ByVal codigoProduto As String)
        If listaItensImportarArquivo IsNot Nothing AndAlso listaItensImportarArquivo.Count > 0 AndAlso indexMaterialAjusteManualImportadoArquivo <> -1 Then
            ' Finds the row by the index stored when the loop stopped for manual adjustment.
            Dim itemImportar = listaItensImportarArquivo.Where(Function(itens, index) indexMaterialAjusteManualImportadoArquivo = index).FirstOrDefault()

            If itemImportar IsNot Nothing Then
                ' The manually corrected row counts as inserted, so the rerun skips it.
                itemImportar.ItemInseridoTabelaPreco = True
                ProgressBar.Increment(1)
            End If

            ' The index is reset before rerunning, so a later stop can store a new one.
            indexMaterialAjusteManualImportadoArquivo = -1
            ' The loop restarts from the first row, and the skip conditions make it continue where
            ' it left off.
            Call InserirItensPedido(listaItensImportarArquivo)
        End If
    End Sub
End Class
