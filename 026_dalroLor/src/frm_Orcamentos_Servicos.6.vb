' Handles the item-entry fields of a service quote: service code, unit price in local and foreign
' currency, quantity, discount amount and percentage, ISS rate, department and notes, plus the
' item grid. Each field follows one cycle: GotFocus shows a hint through ComFocus, KeyPress
' filters keys through NumerosD or Numeros, LostFocus calls SemFocus, and Validating recalculates
' and then calls Formata_Campos. Validating handlers skip work when the text equals the shared
' txt_DescCampo value. Discounts are checked against the order total and against per-payment-form
' limits, and going over a limit needs approval in frm_Autoriza_Credito. Other forms are reached
' through shared globals such as frm_Chamou, frm_Nome and Codigo_Pesquisado, set just before each
' call.
Imports Mivorio.Empresarial
Imports MRG.Controls.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Imports System.ComponentModel
Partial Public Class frm_Orcamentos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' First visible grid row, saved before Localizar runs so the double-click handler can put the
    ''' grid's scroll position back afterwards.
    ''' </summary>
    Dim iTopRow As Integer
    ''' <summary>
    ''' While True, both discount handlers skip the payment-form limit lookup and the authorization
    ''' prompt; only the 100%-of-total check still applies.
    ''' </summary>
    Dim X_Bloquear_Janela_Orcamento As Boolean

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the configured exit key, wrapped in braces as SendKeys expects, so a click
            ' follows the same path as pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        Call ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        Call SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub

    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating

        Try
            ' When the text equals the shared txt_DescCampo value, the field is treated as
            ' unchanged and nothing is recalculated.
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                ' Converts the foreign-currency price with the last quote rate, e.g. 10 × 5.20
                ' gives a local unit price of 52. Non-numeric text leaves the local price as it
                ' was.
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(Vl_Ultima_Cotacao)

                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' The lookup key opens the price-table search only after a numeric service code is present,
    ''' since table prices are per item.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlUnitario.KeyDown

        Try
            If Not IsNumeric(txt_Servico.Text) Then
                Exit Sub
            End If

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_TabelaPreco_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Has no Handles clause; btn_TabelaPreco_Click calls it directly after a price is picked from
    ''' a table.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs)

        Try
            If txt_VlUnitario.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formatting runs before CDbl so the text is in a form CDbl can read; text that still
            ' isn't numeric throws and ends in Trata_Erros.
            Call Formata_Campos()

            If CDbl(txt_VlUnitario.Text) > 0 Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Resets the price-table labels to the order's own table, or leaves them blank when
            ' the order has no numeric table code. btn_TabelaPreco_Click saves and restores the
            ' label around this call so a table chosen in the search is kept.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""

            If IsNumeric(frm_Orcamentos.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Orcamentos.txt_Tabela_Preco.Text
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The error icon is cleared only for a positive quantity; zero or a negative value
            ' keeps any error already shown.
            If CDbl(txt_NrQuantidade.Text) > 0 Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        ' Once the order records a user who authorized credit, typed keys are suppressed, so the
        ' discount amount can no longer be edited here.
        If Trim(frm_Orcamentos.lbl_UsuarioAutorizou_Credito.Text) <> "" Then
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    ''' <summary>
    ''' Order matters: format, check against the total, check the payment-form limit, then derive
    ''' the percentage. Each failure zeroes both discount fields and returns before the percentage
    ''' is computed.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating

        If txt_VlDesconto.Text = txt_DescCampo Then
            Exit Sub
        End If

        Call Formata_Campos()

        ' A discount above the item total is refused outright, e.g. 250 on a total of 200, and no
        ' authorization is offered.
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)

            txt_VlDesconto.Text = 0
            txt_PrDesconto.Text = 0

            txt_VlDesconto.Focus()

            Call Formata_Campos()

            Exit Sub
        End If

        If Not X_Bloquear_Janela_Orcamento Then

            Dim VL_Maximo_Desconto As String = ""

            ' Looks up the amount limit for the payment form whose code is in the parent order;
            ' Val turns a blank or non-numeric code into 0.
            VL_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Val(frm_Orcamentos.txt_FrPagto.Text), "", "")
            ' A missing or non-numeric limit becomes 0, which the next test reads as "no limit
            ' configured".
            If Not IsNumeric(VL_Maximo_Desconto) Then
                VL_Maximo_Desconto = 0
            End If

            ' With a limit of 50, a discount of 60 triggers the prompt; a discount of 40, or any
            ' discount when the limit is 0, passes straight through.
            If CDbl(VL_Maximo_Desconto) > 0 AndAlso CDbl(txt_VlDesconto.Text) > CDbl(VL_Maximo_Desconto) Then

                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & VL_Maximo_Desconto, vbExclamation, My.Application.Info.Title)

                ' The authorization form is told which form called it, and its result comes back
                ' through the shared X_Autorizou_Credito flag.
                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Not X_Autorizou_Credito Then

                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0

                    txt_PrDesconto.Focus()

                    Call Formata_Campos()

                    Exit Sub
                End If
            End If
        End If

        ' Percentage = amount ÷ total × 100, e.g. 30 on a total of 200 gives 15; a zero total
        ' gives 0 instead of dividing by zero.
        txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)
        Call Formata_Campos()
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    ''' <summary>
    ''' Has no Handles clause. txt_PrDesconto_Validating calls it with a synthetic Enter, so these
    ''' checks run when the field loses focus.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs)
        ' The percentage range and limit are checked by Validating, whichever key leaves the
        ' field, before it recalculates the amount.
        If e.KeyCode = Keys.Enter Then

            Call Formata_Campos()

            ' Rejects only percentages above 100; 100 itself is allowed and gives a discount equal
            ' to the whole total.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)

                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0

                txt_PrDesconto.Focus()

                Call Formata_Campos()

                Exit Sub
            End If

            If Not X_Bloquear_Janela_Orcamento Then

                Dim PR_Maximo_Desconto As String = ""

                ' Same lookup as the amount path, but it reads the percentage limit for the
                ' payment form.
                PR_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Val(frm_Orcamentos.txt_FrPagto.Text), "", "")
                If Not IsNumeric(PR_Maximo_Desconto) Then
                    PR_Maximo_Desconto = 0
                End If

                If CDbl(PR_Maximo_Desconto) > 0 AndAlso CDbl(txt_PrDesconto.Text) > CDbl(PR_Maximo_Desconto) Then

                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & PR_Maximo_Desconto, vbExclamation, My.Application.Info.Title)

                    frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    ' On refusal both discount fields are zeroed. Validating then recalculates the
                    ' amount from the zeroed percentage, so it also ends at 0.
                    If Not X_Autorizou_Credito Then

                        txt_PrDesconto.Text = 0
                        txt_VlDesconto.Text = 0

                        txt_PrDesconto.Focus()

                        Call Formata_Campos()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' Same rule as the discount amount: an authorized-credit order blocks typing, and the
        ' early exit also keeps "+" from opening the cascade form.
        If Trim(frm_Orcamentos.lbl_UsuarioAutorizou_Credito.Text) <> "" Then
            e.Handled = True
            Exit Sub
        End If

        ' Any accepted key clears the cascade label. "+" opens the cascade-discount form first,
        ' and the key is then passed through NumerosD like any other.
        lbl_PrDesconto_Cascata.Text = ""
        If e.KeyChar = "+" Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating
        If txt_PrDesconto.Text = txt_DescCampo Then
            Exit Sub
        End If

        ' Clears the error icon before formatting, whatever the percentage value turns out to be.
        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

        Call Formata_Campos()

        ' Runs the range and limit checks before the amount is derived, so a rejected percentage
        ' has already been set to 0 by the time the amount is calculated.
        Call txt_PrDesconto_KeyDown(sender, New KeyEventArgs(Keys.Enter))

        ' Amount = total × percentage ÷ 100, e.g. 15% of 200 gives 30.
        txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)

        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' These total handlers have no Handles clause and all work on ed_VlTotal.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)
        Try

            Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)
        Try

            Call SemFocus(Me, ed_VlTotal, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As CancelEventArgs)
        Try
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The configured lookup key opens the same search as the service/product button.
    ''' </summary>
    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The scroll position is captured before the empty-grid check; with no rows the
                ' handler returns before anything else happens.
                iTopRow = .FirstDisplayedScrollingRowIndex
                If dgv_Detalhamento.RowCount <= 0 Then
                    Exit Sub
                End If

                ' Passes the row's CD_ITEM to Localizar through the shared Codigo_Pesquisado, and
                ' keeps the row index so the same row can be selected again afterwards.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

                Linha_Atual = dgv_Detalhamento.CurrentRow.Index

                Call Localizar()

                ' Localizar may reload the grid, so the saved top row and the selection are set
                ' again after it returns.
                .FirstDisplayedScrollingRowIndex = iTopRow

                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' Tells the service registry form it was opened from another form, and passes the current
        ' code when there is one.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Servico.Text) Then
            Codigo_Pesquisado = txt_Servico.Text
        End If

        ' The current error text is saved before the modal form opens so it can be shown again if
        ' the field comes back unchanged.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))

        Call CentraMDIFilho_Modal(frm_Servicos)

        ' Text equal to txt_DescCampo counts as unchanged, so only the saved error icon is
        ' restored and no validation runs.
        If txt_Servico.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, txt_Provider, ErrorIconAlignment.MiddleLeft)

            Exit Sub
        End If

        If IsNumeric(txt_Servico.Text) Then
            ' A numeric code returned from the registry is validated at once, as if the user had
            ' left the field, and focus goes back to the field.
            Dim e1 As New CancelEventArgs
            Call txt_Servico_Validating(Me, e1)
            txt_Servico.Focus()
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter saves the item unless Control is the modifier, so Ctrl+Enter is left to the text
        ' box. The question defaults to No.
        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                ' Only an existing quote (numeric ID) is checked for a linked fiscal receipt; a
                ' new quote goes straight to Gravar.
                If IsNumeric(lbl_ID.Text) Then
                    Dim vValor_Campo As String = ""

                    ' Looks for a receipt number in TBL_PDV tied to this quote's ID; any numeric
                    ' result blocks the save.
                    vValor_Campo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_ID.Text, "", "")
                    If IsNumeric(vValor_Campo) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & vValor_Campo, vbExclamation, My.Application.Info.Title)

                        ' Reloads the stored quote so the screen drops the unsaved edits before
                        ' leaving.
                        If IsNumeric(lbl_ID.Text) Then
                            Codigo_Pesquisado = lbl_ID.Text
                            Call Localizar()
                        End If

                        Exit Sub
                    End If
                End If

                Call Gravar(0)
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history exists only for a saved quote, so the button does nothing until the ID is
        ' numeric.
        If IsNumeric(lbl_ID.Text) Then

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_AliquotaISS_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaISS.GotFocus
        Call ComFocus(Me, txt_AliquotaISS, "Aliquota de ISS.", 0)
    End Sub

    Private Sub txt_AliquotaISS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AliquotaISS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AliquotaISS_LostFocus(sender As Object, e As EventArgs) Handles txt_AliquotaISS.LostFocus
        Call SemFocus(Me, txt_AliquotaISS, 1)
    End Sub

    Private Sub txt_AliquotaISS_Validating(sender As Object, e As CancelEventArgs) Handles txt_AliquotaISS.Validating

        Try
            If txt_AliquotaISS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TabelaPreco_Click(sender As Object, e As EventArgs) Handles btn_TabelaPreco.Click

        Try
            ' The price is remembered before the search so the handler can tell whether a new
            ' price was picked.
            Dim Campo_VlUnitario As String = txt_VlUnitario.Text

            If Not IsNumeric(txt_Servico.Text) Then
                Exit Sub
            End If

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            If Campo_VlUnitario <> txt_VlUnitario.Text Then
                Dim Campo_Preco As String = ""
                If IsNumeric(lbl_Tabela_Preco.Text) Then
                    Campo_Preco = lbl_Tabela_Preco.Text
                End If

                ' Setting txt_DescCampo to the old price lets the Validating early exit pass,
                ' because the new price differs from it, so the new price is validated.
                txt_DescCampo = Campo_VlUnitario

                Dim e1 As New CancelEventArgs
                Call txt_VlUnitario_Validating(Me, e1)

                ' Restores the table code chosen in the search, which txt_VlUnitario_Validating
                ' has just reset to the order's table.
                If IsNumeric(Campo_Preco) Then
                    lbl_Tabela_Preco.Text = Campo_Preco
                End If
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Departamento.GotFocus
        Call ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Departamento_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' Filters keys with Numeros, which takes only the key code and not the current text as
        ' NumerosD does elsewhere.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Departamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Departamento.LostFocus
        Call SemFocus(Me, txt_Departamento, 1)
    End Sub

End Class
