' Handles the events of a form that links the items of an imported NF-e or NFC-e invoice, shown in
' dgv_NFe, to registered materials found by PesquisarMaterial and listed in dgv_Produtos, with the
' stock of the chosen material shown in dgv_Estoque and dgv_Estoque_Totais through ObterEstoque.
' Linking copies the material code and description into every selected invoice row. Clearing a
' link also empties that row's CME and conversion-unit columns. Every editing action sets
' _alteracoesNaoSalvas until SalvarAlteracoes runs. The shared frm_Nome and frm_Chamou values tell
' the search and registration forms who opened them, and closing the form resets them with the DI
' state.
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits System.Windows.Forms.Form

    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Clears the caller markers set by the search and registration handlers below, so a
            ' form opened later does not see this form as its caller.
            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

            ' Drops the stock images and resets the DI mode and supplier to their defaults, so the
            ' next import starts without a DI supplier.
            imgEstoqueGreen = Nothing
            imgEstoqueYellow = Nothing
            imgEstoqueRed = Nothing
            isDI = False
            cdFornecedorDI = 0

            Me.Dispose()

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Only the exit key without Shift closes the form. The Sair button sends this same
            ' key, so both paths close through here.
            If e.KeyCode = Cd_Sair And Not e.Shift Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnFormKeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Asc gives the character code, which for Enter (13) and Escape (27) equals the Keys
            ' value. Enter moves focus on like Tab, and Escape closes the form.
            Select Case Asc(e.KeyChar)

                Case Is = Keys.Enter : Enter_Tab(Me, e)
                Case Is = Keys.Escape : Me.Close()

            End Select

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Links the material in the current dgv_Produtos row to each selected invoice row when its
    ''' link button is clicked, checking active status and product origin first.
    ''' </summary>
    Private Sub OnDgvProdutosCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick

        Try

            ' Guards against a click on an empty grid, where CurrentRow would be Nothing.
            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            If dgv_Produtos.Columns(e.ColumnIndex).Name = "BTN_VINCULAR" Then

                ' Loops over all invoice rows and acts only on the selected ones, so a multi-row
                ' selection gets the same material in one click.
                For i As Long = 0 To dgv_NFe.RowCount - 1

                    If dgv_NFe.Rows(i).Selected Then

                        Dim dsMaterial As String = dgv_Produtos.CurrentRow.Cells("DS_MATERIAL").Value
                        Dim cdOrigem As String = dgv_Produtos.CurrentRow.Cells("CD_ORIGEM").Value

                        Dim dsMaterialNFe As String = dgv_NFe.Rows(i).Cells("DS_MATERIAL_NFE").Value
                        ' NFC-e rows have no origin column, so the invoice origin defaults to "0".
                        ' A material with origin "2" then always raises the divergence prompt.
                        Dim cdOrigemNFe As String = "0"
                        If Not isNfce Then cdOrigemNFe = dgv_NFe.Rows(i).Cells("CD_ORIGEM_NFE").Value

                        ' An inactive material must be activated before linking. If the user
                        ' refuses, the handler exits at once: rows linked earlier in this loop
                        ' stay linked, but _alteracoesNaoSalvas is not set.
                        If Not dgv_Produtos.CurrentRow.Cells("X_ATIVO").Value AndAlso Not AlterarStatusMaterial(dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value) Then

                            Exit Sub

                        End If

                        ' Exact string comparison of the two origin codes. For example, "1"
                        ' against "1" links silently, while "0" against "2" asks for confirmation.
                        If Not cdOrigem.Equals(cdOrigemNFe) Then

                            If MsgBox(String.Format("DIVERGÊNCIA NA ORIGEM DO PRODUTO.{0}
                                         Produto no Cadastro: {1} 
                                         - Origem: {2}{3}
                                         Produto no XML NF-e: {4} 
                                         - Origem: {5}{6} 
                                         Confirma vincular o item da NF-e com a divergência?", vbCrLf, dsMaterial, cdOrigem, vbNewLine, dsMaterialNFe, cdOrigemNFe, vbNewLine), MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                ' The link is written only on Yes. On No, this row keeps whatever
                                ' link it already had, and the loop goes on to the next selected
                                ' row.
                                dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value = dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
                                dgv_NFe.Rows(i).Cells("DS_MATERIAL_VINCULADO").Value = dgv_Produtos.CurrentRow.Cells("DS_MATERIAL").Value

                            End If

                        Else

                            dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value = dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value
                            dgv_NFe.Rows(i).Cells("DS_MATERIAL_VINCULADO").Value = dgv_Produtos.CurrentRow.Cells("DS_MATERIAL").Value

                        End If

                    End If

                Next

                ' Set after the loop even when no invoice row was selected and nothing changed.
                _alteracoesNaoSalvas = True

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Asks whether to activate an inactive material. On Yes it activates it through the repository
    ''' and returns True, so the caller may link it. On No it returns False. If the repository call
    ''' throws, the error is reported and the function ends without a Return, which yields the
    ''' Boolean default False, so no link is made.
    ''' </summary>
    Private Function AlterarStatusMaterial(codigoMaterial As Integer) As Boolean

        Try

            If MsgBox("Produto inativo, deseja ativar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                _materialRepositorio.AlterarStatusMaterial(codigoMaterial, True)

                Return True

            Else

                Return False

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Function

    ''' <summary>
    ''' Dispatches the three button columns of the invoice grid: clearing the row's link, choosing a
    ''' CME, or choosing a conversion unit for the current row.
    ''' </summary>
    Private Sub OnDgvNFeCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_NFe.CellContentClick

        Try

            If dgv_NFe.RowCount <= 0 Then Exit Sub

            If dgv_NFe.Columns(e.ColumnIndex).Name = "BTN_LIMPAR_VINCULADO" Then

                ' In DI mode an unlinked row holds 0 in the material code. Otherwise it holds
                ' DBNull, the same value the bulk clear below uses.
                If isDI Then

                    dgv_NFe.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value = 0

                Else

                    dgv_NFe.CurrentRow.Cells("CD_MATERIAL_VINCULADO").Value = DBNull.Value

                End If

                ' The CME and conversion unit belong to the link, so they are cleared along with
                ' it.
                dgv_NFe.CurrentRow.Cells("CD_CME").Value = DBNull.Value
                dgv_NFe.CurrentRow.Cells("DS_CME").Value = DBNull.Value
                dgv_NFe.CurrentRow.Cells("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
                dgv_NFe.CurrentRow.Cells("DS_UNIDADE_CONVERSAO").Value = DBNull.Value

                _alteracoesNaoSalvas = True

            ElseIf dgv_NFe.Columns(e.ColumnIndex).Name = "BTN_CME" Then

                ' The search opened next gets this form's plain name as its caller. The bulk menu
                ' handlers pass a "_Multiplo" name instead.
                frm_Nome = Me.Name

                Centra_Pesquisa(frm_PesqCME, "frm_CME")
                ' The change flag is set as soon as the search opens, whether or not the user
                ' picks a value.
                _alteracoesNaoSalvas = True

            ElseIf dgv_NFe.Columns(e.ColumnIndex).Name = "BTN_UNIDADE_CONVERSAO" Then

                frm_Nome = Me.Name

                Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade")
                _alteracoesNaoSalvas = True

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the stock grids after key navigation, matching the cell-click handler below, so
    ''' arrow keys and mouse clicks show the same stock.
    ''' </summary>
    Private Sub OnDgvProdutosKeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Produtos.KeyUp

        Try

            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            ObterEstoque()

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnDgvProdutosCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellClick

        Try

            If dgv_Produtos.RowCount <= 0 Then Exit Sub

            ObterEstoque()

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Re-runs the material search for the newly selected invoice row. This handler has no local
    ''' Try, so any error from PesquisarMaterial goes to the caller of the event.
    ''' </summary>
    Private Sub OnDgvNFeSelectionChanged(sender As Object, e As EventArgs) Handles dgv_NFe.SelectionChanged

        If dgv_NFe.RowCount <= 0 Or dgv_NFe.SelectedRows.Count <= 0 Then Exit Sub

        PesquisarMaterial()

    End Sub

    ''' <summary>
    ''' Sets the stock status image per row. Stock above the general minimum shows green, stock
    ''' above zero but at or below the minimum shows yellow, and zero or negative stock shows red.
    ''' For example, with a minimum of 10, a stock of 12 is green, 5 is yellow and 0 is red.
    ''' </summary>
    Private Sub OnDgvEstoqueCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles dgv_Estoque.CellFormatting

        Try

            If dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then

                ' CDbl on a DBNull cell throws, which sends the row to the error handler with its
                ' image left unset.
                If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then

                    If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) >
                       CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_MINIMO_GERAL").Value) Then

                        dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = imgEstoqueGreen

                    Else

                        dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = imgEstoqueYellow

                    End If

                Else

                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = imgEstoqueRed

                End If

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' The totals grid has no minimum column, so it uses only two states: green above zero, red
    ''' otherwise.
    ''' </summary>
    Private Sub OnDgvEstoqueTotaisCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) _
        Handles dgv_Estoque_Totais.CellFormatting

        Try

            If dgv_Estoque_Totais.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE_TOTAL" Then

                If CDbl(dgv_Estoque_Totais.Rows(e.RowIndex).Cells("NR_ESTOQUE_TOTAL").Value) > 0 Then

                    dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value =
                        imgEstoqueGreen

                Else

                    dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = imgEstoqueRed

                End If

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnTxtTextoGotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus

        ' Shows the hint text for the filter box while it has focus; SemFocus undoes this on
        ' leaving.
        ComFocus(Me, txt_Texto, "Dados para Filtro da Pesquisa.")

    End Sub

    Private Sub OnTxtTextoLostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus

        SemFocus(Me, txt_Texto)

    End Sub

    Private Sub OnTxtTextoKeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown

        Try

            ' Enter in the filter box runs the search directly instead of relying on the
            ' form-level Enter-as-Tab handling.
            If e.KeyCode = Keys.Enter Then

                PesquisarMaterial()

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the CME search with the "_Multiplo" caller name, so the result is meant for the bulk
    ''' path rather than the single-row button.
    ''' </summary>
    Private Sub OnMnuProdutosNaturezaMultiplaClick(sender As Object, e As EventArgs) Handles _
        mnu_Produtos_Natureza_Multipla.Click

        Try

            If dgv_NFe.RowCount <= 0 Then Exit Sub

            frm_Nome = String.Format("{0}_Multiplo", Me.Name)

            Centra_Pesquisa(frm_PesqCME, "frm_CME")
            _alteracoesNaoSalvas = True

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Same bulk pattern as the CME menu, but for the conversion-unit search.
    ''' </summary>
    Private Sub OnMnuProdutosUnidadesConversaoMultiplaClick(sender As Object, e As EventArgs) Handles _
        mnu_Produtos_Unidades_Conversao_Multipla.Click

        Try

            If dgv_NFe.RowCount <= 0 Then Exit Sub

            frm_Nome = String.Format("{0}_Multiplo", Me.Name)

            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade")
            _alteracoesNaoSalvas = True

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the unit-of-measure registration as a modal child. "CHAMOU_CADASTRO" and this form's
    ''' name in frm_Chamou mark who opened it, and OnFormClosed clears both.
    ''' </summary>
    Private Sub OnMnuProdutosUnidadeMedidaClick(sender As Object, e As EventArgs) Handles _
        mnu_Produtos_Unidade_Medida.Click

        Try

            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            CentraMDIFilho_Modal(frm_Materiais_Unidade)

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnCmbMetodoSelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        cmb_Metodo.SelectedIndexChanged

        Try

            ' Changing the search method re-runs the search only when there is filter text, so an
            ' empty box does not trigger a search with no filter.
            If Trim(txt_Texto.Text) <> "" Then

                PesquisarMaterial()

            End If

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnBtnSairClick(sender As Object, e As EventArgs) Handles btnSair.Click

        Try

            ' The braces make SendKeys treat the looked-up key name as a named key. This routes
            ' the button through OnFormKeyDown, just as pressing the exit key does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnBtnAjudaClick(sender As Object, e As EventArgs) Handles btnAjuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Removes every link in the invoice grid, not just the selected rows, with the same per-row
    ''' reset as the BTN_LIMPAR_VINCULADO button.
    ''' </summary>
    Private Sub OnBtnLimpaVinculosClick(sender As Object, e As EventArgs) Handles btn_Limpa_Vinculos.Click

        Try

            If dgv_NFe.RowCount <= 0 Then Exit Sub

            For i As Long = 0 To dgv_NFe.RowCount - 1

                ' The DI check is repeated for each row so the unlinked value matches the mode: 0
                ' for DI, DBNull otherwise.
                If isDI Then

                    dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value = 0

                Else

                    dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value = DBNull.Value

                End If

                dgv_NFe.Rows(i).Cells("CD_CME").Value = DBNull.Value
                dgv_NFe.Rows(i).Cells("DS_CME").Value = DBNull.Value
                dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
                dgv_NFe.Rows(i).Cells("DS_UNIDADE_CONVERSAO").Value = DBNull.Value

            Next

            ' Set once after the loop, and only when the grid had rows.
            _alteracoesNaoSalvas = True

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnBtnSalvarClick(sender As Object, e As EventArgs) Handles btnSalvar.Click

        Try

            SalvarAlteracoes()

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    Private Sub OnBtnFecharClick(sender As Object, e As EventArgs) Handles btnFechar.Click

        Try

            Me.Close()

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Takes the button images from the main form's shared image list by fixed index. The indexes
    ''' must stay in step with that list, or the lookup throws and the error handler reports it.
    ''' </summary>
    Private Sub CarregarImagens()

        Try

            navBar.ImageList = frm_Principal.img_Menus

            btnAjuda.Image = frm_Principal.img_Menus.Images(7)
            btnSair.Image = frm_Principal.img_Menus.Images(9)
            btn_ExibirProdutos.Image = frm_Principal.img_Menus.Images(172)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Aligns the headers, centring the code and button columns and right-aligning the stock
    ''' quantities.
    ''' </summary>
    Private Sub ConfigurarCabecalho()

        Try

            dgv_NFe.Columns("BTN_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_NFe.Columns("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_NFe.Columns("CD_MATERIAL_NFE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE_DISPONIVEL").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_ESTOQUE_TOTAL").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleRight
            dgv_Estoque_Totais.Columns("NR_ESTOQUE_DISPONIVEL_TOTAL").HeaderCell.Style.Alignment =
                DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding data fills only the columns defined in the
            ' designer. Without it, the column names used in this file's handlers could gain
            ' duplicate, generated columns.
            dgv_NFe.AutoGenerateColumns = False
            dgv_Estoque.AutoGenerateColumns = False
            dgv_Produtos.AutoGenerateColumns = False
            dgv_Estoque_Totais.AutoGenerateColumns = False

        Catch ex As Exception

            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbCrLf,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)

        End Try

    End Sub

End Class
