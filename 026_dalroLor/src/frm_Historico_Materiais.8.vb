' Event handlers for a material-history window. Each history grid's double-click copies a code
' from the selected row into the shared Codigo_Pesquisado, sets frm_Nome to "CHAMOU_CADASTRO", and
' opens a related form as an MDI child of frm_Principal; both values are assigned before
' CentraMDIFilho runs. The product, date-range and series boxes filter the search. A product code
' is checked against DBO.SEL_MATERIAIS for the current branch. Tab clicks and status radio buttons
' show or hide filter panels, update the shared txt_Status, and then call btn_Pesquisar_Click to
' reload the grids.
Imports System.ComponentModel
Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The RowCount guard makes a double-click on an empty grid do nothing. Column index 2, the
    ''' third column, supplies the code, so reordering the grid's columns changes the value sent to
    ''' the opened form. Any exception goes to Trata_Erros with its message and the handler's name.
    ''' </summary>
    Private Sub dgv_Vendas_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Vendas.DoubleClick
        Try
            If dgv_Vendas.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Vendas.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The handlers from here through the pre-sale grid repeat the sales-grid pattern. Only the
    ''' grid and the target form differ, and every one of them reads the code from column index 2.
    ''' </summary>
    Private Sub dgv_Compras_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Compras.DoubleClick
        Try
            If dgv_Compras.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Compras.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_NotaFiscal_Entrada, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Cotacao_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Cotacao.DoubleClick
        Try
            If dgv_Cotacao.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Cotacao.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Solicitacao_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Solicitacao.DoubleClick
        Try
            If dgv_Solicitacao.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Solicitacao.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_OrdemCompra_DoubleClick(sender As Object, e As EventArgs) Handles dgv_OrdemCompra.DoubleClick
        Try
            If dgv_OrdemCompra.RowCount > 0 Then
                Codigo_Pesquisado = dgv_OrdemCompra.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Compras_Ordem_Compra, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Other invoices open frm_Outras_Notas. The code still comes from position 2, so this grid
    ''' must keep its code column in the same place as the other grids.
    ''' </summary>
    Private Sub dgv_OutrasNF_DoubleClick(sender As Object, e As EventArgs) Handles dgv_OutrasNF.DoubleClick
        Try
            If dgv_OutrasNF.RowCount > 0 Then
                Codigo_Pesquisado = dgv_OutrasNF.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Orcamentos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Orcamentos.DoubleClick
        Try
            If dgv_Orcamentos.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Orcamentos.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Orcamentos, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pedidos_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pedidos.DoubleClick
        Try
            If dgv_Pedidos.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Pedidos.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Pedidos, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Requisicoes_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Requisicoes.DoubleClick
        Try
            If dgv_Requisicoes.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Requisicoes.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pre_Venda_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pre_Venda.DoubleClick
        Try
            If dgv_Pre_Venda.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Pre_Venda.CurrentRow.Cells(2).Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Pre_Venda, 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The two production-order grids read their code by column name rather than by position.
    ''' Column order does not matter for them, but renaming CD_ENTRADA_OP_PRODUCAO or
    ''' CD_ENTRADA_OP_CONSUMO in the data source would break the lookup.
    ''' </summary>
    Private Sub dgv_Ordem_Producao_Produzido_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Producao_Produzido.DoubleClick
        Try

            If dgv_Ordem_Producao_Produzido.RowCount > 0 Then

                Codigo_Pesquisado = dgv_Ordem_Producao_Produzido.CurrentRow.Cells("CD_ENTRADA_OP_PRODUCAO").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        End Try
    End Sub

    Private Sub dgv_Ordem_Producao_Consumo_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Producao_Consumo.DoubleClick
        Try
            If dgv_Ordem_Producao_Consumo.RowCount > 0 Then

                ' The consumption grid sends the consumption entry code to the same
                ' frm_Ordem_Producao that the produced-items grid opens, so that form receives
                ' either kind of code.
                Codigo_Pesquisado = dgv_Ordem_Producao_Consumo.CurrentRow.Cells("CD_ENTRADA_OP_CONSUMO").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Producao, 0)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' ComFocus and SemFocus are paired on enter and leave for every filter box. The text
        ' passed here is the hint shown while the box has focus.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try

            ' Pressing the key held in Cd_Campo_Pesq runs the same search-and-validate path as
            ' clicking the product button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The typed character becomes a character code, passes through Numeros, and the returned
        ' code replaces the keystroke. Whatever Numeros returns is what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

        Try
            Dim Tabela As ADODB.Recordset
            Dim Item As String

            ' When the box text equals txt_DescCampo, validation ends at once. The label and the
            ' error icon keep their current state, and focus is allowed to leave.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, is not an error here. The description
            ' label and the error icon are cleared, and e.Cancel stays False.
            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status-bar message repaint before the query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero-row check below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' A material matches when it has no branch list, or when its list contains
                ' Codigo_Filial as a whole entry. Spaces are stripped and the list is wrapped in
                ' semicolons before the test. For example, "1; 12" becomes ";1;12;". Branch 12
                ' matches ";12;", but branch 2 does not, because ";2;" is not in the string.
                Item = "SELECT DS_MATERIAL, DS_ABREVIATURA, AL_IPI FROM DBO.SEL_MATERIAIS " +
                       $"WHERE CD_MATERIAL = {txt_Produto.Text} " +
                       $"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{Codigo_Filial};%')"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Item)
                Item = String.Empty

                ' No matching material sets an error icon on the box and cancels validation, so
                ' focus stays in the product box until the code is fixed or removed.
                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only DS_MATERIAL is read from the result. It fills the label beside the
                    ' code, and the error icon is cleared.
                    lbl_Produto.Text = Tabela.Fields("DS_MATERIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()
                Tabela = Nothing
            Else
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try

            ' frm_Nome is set to this form's name before the material search opens. Once
            ' Centra_Pesquisa returns, a numeric code is validated again with a fresh
            ' CancelEventArgs whose Cancel result is discarded. An unknown code therefore shows
            ' the error icon but does not hold focus.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            If IsNumeric(txt_Produto.Text) Then
                txt_Produto_Validating(sender, New System.ComponentModel.CancelEventArgs)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            ' A non-empty start date must pass Format_Data; otherwise validation is cancelled and
            ' nothing else changes.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A valid start date always overwrites the end date, so changing the start date
                ' resets the range to a single day. Clearing the start date clears the end date
                ' too. Both error icons are then cleared.
                txt_DtFinal.Text = txt_DtInicial.Text
            Else
                txt_DtFinal.Text = ""
            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The end date goes through the same Format_Data check as the start date. An end date earlier
    ''' than the start date only sets an error icon; e.Cancel stays False, so focus can still leave.
    ''' For example, start 10/05 and end 01/05 shows the message while the box keeps its text.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The comparison runs only when the start box holds a date. CDate parses both
                ' boxes with the current culture's date format.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty end date takes the start date's value. IsDate returns False for an
                ' empty string, and if the start box is also empty, the end box stays empty.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' The keystroke is replaced by whatever Letras returns for it with False as its second
        ' argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, 1)
    End Sub

    ''' <summary>
    ''' Panel visibility here depends on the selected tab's caption text, so renaming a tab changes
    ''' which filters appear. The three Select Case blocks are independent, and one tab can match
    ''' several of them. For example, "Vendas" shows both the series panel and the status panel.
    ''' </summary>
    Private Sub tab_Historico_Click(sender As Object, e As EventArgs) Handles tab_Historico.Click
        pDataEmissao.Visible = True
        Select Case tab_Historico.SelectedTab.Text
            Case "Vendas", "Outras NF", "Compras", "Pedidos", "Ordem Prod. Produzidos", "Ordem Prod. Consumo", "Ordem de Serviço", "Requisições", "Histórico Vl. Venda"
                pNumeroSerie.Visible = True
            Case Else
                ' The series text is cleared when its panel is hidden, so a hidden filter cannot
                ' still limit the next search.
                txt_Serie.Text = ""
                pNumeroSerie.Visible = False
        End Select

        Select Case tab_Historico.SelectedTab.Text
            Case "Ordens de Compra", "Ordem de Serviço", "Orçamentos", "Vendas"
                pStatus.Visible = True
                ' The four tabs that use status filtering reset to rd_Todos whenever one of them
                ' is clicked.
                rd_Todos.Select()
            Case Else
                pStatus.Visible = False
        End Select

        Select Case tab_Historico.SelectedTab.Text
            ' Stock count and lots hide the entity filter and clear its code and description.
            Case "Contagem de Estoque", "Lotes"
                pEntidade.Visible = False
                txt_Entidade.Text = String.Empty
                lbl_Entidade.Text = String.Empty
            Case Else
                pEntidade.Visible = True
        End Select

        ' The lots tab also clears both dates and hides the date panel. Its search therefore runs
        ' with no date range and no entity.
        If tab_Historico.SelectedTab.Text = "Lotes" Then
            txt_DtInicial.Text = String.Empty
            txt_DtFinal.Text = String.Empty
            txt_Entidade.Text = String.Empty
            pDataEmissao.Visible = False
        End If

        ' Every tab click ends with a fresh search using the filters just adjusted. A
        ' CancelEventArgs is passed where an EventArgs is expected.
        btn_Pesquisar_Click(sender, New System.ComponentModel.CancelEventArgs)
    End Sub

    ''' <summary>
    ''' Each status radio button routes through here. The button's Tag is stored in the shared
    ''' txt_Status, and the search is rerun with the button as sender. Each status's filter value
    ''' therefore lives only in its Tag.
    ''' </summary>
    Private Sub getStatus(Status As RadioButton)
        txt_Status = Status.Tag
        Dim Sender As Object = Status
        btn_Pesquisar_Click(Sender, New System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub rd_Pendente_Click(sender As Object, e As EventArgs) Handles rd_Pendente.Click
        getStatus(rd_Pendente)
    End Sub

    Private Sub rd_Parcial_Click(sender As Object, e As EventArgs) Handles rd_Parcial.Click
        getStatus(rd_Parcial)
    End Sub

    Private Sub rd_ConcluidoFaturado_Click(sender As Object, e As EventArgs) Handles rd_ConcluidoFaturado.Click
        getStatus(rd_ConcluidoFaturado)
    End Sub

    Private Sub rd_Cancelado_Click(sender As Object, e As EventArgs) Handles rd_Cancelado.Click
        getStatus(rd_Cancelado)
    End Sub

    Private Sub rd_Reprovado_Click(sender As Object, e As EventArgs) Handles rd_Reprovado.Click
        getStatus(rd_Reprovado)
    End Sub

    Private Sub rd_Todos_Click(sender As Object, e As EventArgs) Handles rd_Todos.Click
        getStatus(rd_Todos)
    End Sub

    Private Sub dgv_Ordem_Servico_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Ordem_Servico.DoubleClick

        Try

            ' The service-order form is disposed before the row check. That call runs even when
            ' the grid is empty, and then no form is opened afterwards.
            frm_Ordem_Servico.Dispose()
            If dgv_Ordem_Servico.RowCount > 0 Then
                ' The service-order code is read by the column name CD_ORDEM, not by position.
                Codigo_Pesquisado = dgv_Ordem_Servico.CurrentRow.Cells("CD_ORDEM").Value
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try

    End Sub

End Class
