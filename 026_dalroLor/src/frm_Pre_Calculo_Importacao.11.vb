' Wires up per-field input behaviour for the import pre-calculation form, in which almost every
' box follows one pattern: GotFocus calls ComFocus with a caption, KeyPress filters keystrokes
' through NumerosD or Letras, LostFocus calls SemFocus, and Validating runs the form-wide
' Formata_Campos unless the box holds Variaveis.txt_DescCampo. The purchase-order code field is
' the exception: it queries the database through ADO, fills the supplier fields and can cancel
' validation. State is shared through the Variaveis module, frm_Principal's ErrorProvider and
' status bar, and the connection CnBanco. Every handler with a Try block reports errors through
' Trata_Erros rather than letting them propagate.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    ' Mode passed to SemFocus: 1 restores the white back colour.
    Private Enum Tipo_Campo
        ''' <summary>
        ''' Outros is the only member, and every LostFocus handler here passes it, so all fields
        ''' leave focus through the same SemFocus mode.
        ''' </summary>
        Outros = 1
    End Enum

    ''' <summary>
    ''' ComFocus gets the form, the box and a Portuguese caption for the field; the trailing 0 is
    ''' what every value field here passes, while the purchase-order code passes 1.
    ''' </summary>
    Private Sub txt_VlLiberacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlLiberacao.GotFocus
        Call ComFocus(Me, txt_VlLiberacao, "Valor de Liberação.", 0)
    End Sub

    ''' <summary>
    ''' The key's character code and the focused control's current text go to NumerosD, and the code
    ''' it returns replaces the key, so NumerosD decides per keystroke what reaches the box, with
    ''' the existing text available for context.
    ''' </summary>
    Private Sub txt_VlLiberacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlLiberacao.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' LostFocus does no checking of its own; value handling happens in the Validating handler.
    ''' </summary>
    Private Sub txt_VlLiberacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlLiberacao.LostFocus
        Call SemFocus(Me, txt_VlLiberacao, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Validating never sets e.Cancel, so whatever Formata_Campos does, focus is free to leave the
    ''' box.
    ''' </summary>
    Private Sub txt_VlLiberacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlLiberacao.Validating

        Try
            ' A box whose text equals Variaveis.txt_DescCampo is skipped entirely; any other
            ' content goes on to Formata_Campos.
            If txt_VlLiberacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formata_Campos takes no argument, so editing any one value field re-runs the same
            ' form-wide formatting rather than formatting this box alone.
            Call Formata_Campos()
        Catch ex As Exception
            ' The report carries the exception message, the handler's own name read by reflection,
            ' and the form name, so the source of a failure can be told apart across these
            ' near-identical handlers.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The total-without-ICMS box follows the same four-handler pattern as the release value:
    ''' caption on focus, NumerosD filter, SemFocus on leaving, formatting on validation.
    ''' </summary>
    Private Sub txt_VlTotal_Sem_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTotal_Sem_ICMS.GotFocus
        Call ComFocus(Me, txt_VlTotal_Sem_ICMS, "Valor Total sem ICMS.", 0)
    End Sub

    Private Sub txt_VlTotal_Sem_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTotal_Sem_ICMS.KeyPress
        ' Same NumerosD filter as the other value boxes; the character returned, not the one
        ' typed, is what the box receives.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_Sem_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTotal_Sem_ICMS.LostFocus
        Call SemFocus(Me, txt_VlTotal_Sem_ICMS, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Identical to the release-value validation: skip on the txt_DescCampo text, otherwise
    ''' reformat the whole form.
    ''' </summary>
    Private Sub txt_VlTotal_Sem_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTotal_Sem_ICMS.Validating

        Try
            If txt_VlTotal_Sem_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Any exception thrown inside Formata_Campos lands in this handler's catch and is
            ' reported under this handler's name.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ICMS value box; its caption is the only thing that distinguishes this GotFocus from the
    ''' others.
    ''' </summary>
    Private Sub txt_VlICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlICMS.GotFocus
        Call ComFocus(Me, txt_VlICMS, "Valor ICMS.", 0)
    End Sub

    Private Sub txt_VlICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlICMS.KeyPress
        ' Filters keystrokes exactly as the other money and percentage boxes do.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlICMS.LostFocus
        Call SemFocus(Me, txt_VlICMS, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Validation for the ICMS value, with the same skip rule and the same form-wide formatting
    ''' call.
    ''' </summary>
    Private Sub txt_VlICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlICMS.Validating
        Try
            If txt_VlICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Because the formatting is form-wide, leaving this box can also change what other
            ' boxes display.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The percentage boxes share the NumerosD filter with the money boxes; no separate range check
    ''' for percentages appears in these handlers.
    ''' </summary>
    Private Sub txt_PrICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrICMS.GotFocus
        Call ComFocus(Me, txt_PrICMS, "Percentual de ICMS.", 0)
    End Sub

    Private Sub txt_PrICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrICMS.KeyPress
        ' The box's current text is passed so NumerosD can judge the new key against what is
        ' already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrICMS.LostFocus
        Call SemFocus(Me, txt_PrICMS, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_PrICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrICMS.Validating
        Try
            ' Same placeholder skip as the value boxes before the percentage is formatted.
            If txt_PrICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Transfer-of-ICMS-credit value box, wired like the other value fields.
    ''' </summary>
    Private Sub txt_VlTransferencia_Credito_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTransferencia_Credito_ICMS.GotFocus
        Call ComFocus(Me, txt_VlTransferencia_Credito_ICMS, "Valor da Transferência de Crédito de ICMS.", 0)
    End Sub

    Private Sub txt_VlTransferencia_Credito_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTransferencia_Credito_ICMS.KeyPress
        ' Keystroke filtering through NumerosD, identical to the other value boxes.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTransferencia_Credito_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTransferencia_Credito_ICMS.LostFocus
        Call SemFocus(Me, txt_VlTransferencia_Credito_ICMS, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlTransferencia_Credito_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTransferencia_Credito_ICMS.Validating
        Try
            ' Skip on the txt_DescCampo text, else run the shared formatting.
            If txt_VlTransferencia_Credito_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                 "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unit cost box in local terms; its currency counterpart follows and has its own handlers.
    ''' </summary>
    Private Sub txt_VlCusto_Unitario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario.GotFocus
        Call ComFocus(Me, txt_VlCusto_Unitario, "Valor do Custo Unitário.", 0)
    End Sub

    Private Sub txt_VlCusto_Unitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Unitario.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCusto_Unitario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario.LostFocus
        Call SemFocus(Me, txt_VlCusto_Unitario, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlCusto_Unitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Unitario.Validating
        Try
            ' Skip on the txt_DescCampo text, else run the shared formatting; nothing is
            ' recalculated from this box here.
            If txt_VlCusto_Unitario.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                 "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unit cost in currency; unlike txt_VlUnitario_Moeda below, its Validating does not convert
    ''' the value into another box.
    ''' </summary>
    Private Sub txt_VlCusto_Unitario_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario_Moeda.GotFocus
        Call ComFocus(Me, txt_VlCusto_Unitario_Moeda, "Valor do Custo Unitário Moeda.", 0)
    End Sub

    Private Sub txt_VlCusto_Unitario_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Unitario_Moeda.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCusto_Unitario_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto_Unitario_Moeda.LostFocus
        Call SemFocus(Me, txt_VlCusto_Unitario_Moeda, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlCusto_Unitario_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Unitario_Moeda.Validating
        Try
            If txt_VlCusto_Unitario_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only formatting follows; no cotação multiplication is done for this field.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                 "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The origin-country box is a free-text field, so its KeyPress goes to Letras instead of
    ''' NumerosD and it has no Validating handler.
    ''' </summary>
    Private Sub txt_Pais_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem.GotFocus
        Call ComFocus(Me, txt_Pais_Origem, "País de Origem.", 0)
    End Sub

    Private Sub txt_Pais_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais_Origem.LostFocus
        Call SemFocus(Me, txt_Pais_Origem, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Letras receives the key character and False; the handler itself never assigns e.KeyChar, so
    ''' any filtering depends on Letras.
    ''' </summary>
    Private Sub txt_Pais_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais_Origem.KeyPress
        Call Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Port of origin, wired like the country field: caption, Letras filter, SemFocus.
    ''' </summary>
    Private Sub txt_Porto_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_Origem.GotFocus
        Call ComFocus(Me, txt_Porto_Origem, "Porto de Origem.", 0)
    End Sub

    Private Sub txt_Porto_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Porto_Origem.LostFocus
        Call SemFocus(Me, txt_Porto_Origem, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Same Letras call with False as the other text fields.
    ''' </summary>
    Private Sub txt_Porto_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porto_Origem.KeyPress
        Call Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Goods-origin field, also a Letras-filtered text box without validation.
    ''' </summary>
    Private Sub txt_Origem_Mercadoria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Mercadoria.GotFocus
        Call ComFocus(Me, txt_Origem_Mercadoria, "Origem da Mercadoria.", 0)
    End Sub

    Private Sub txt_Origem_Mercadoria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Mercadoria.LostFocus
        Call SemFocus(Me, txt_Origem_Mercadoria, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Letras with False, as for the other text fields.
    ''' </summary>
    Private Sub txt_Origem_Mercadoria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem_Mercadoria.KeyPress
        Call Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The invoice number uses the Letras filter rather than a numeric one, so it is handled as
    ''' text.
    ''' </summary>
    Private Sub txt_NrFatura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.GotFocus
        Call ComFocus(Me, txt_NrFatura, "Número da Fatura.", 0)
    End Sub

    Private Sub txt_NrFatura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrFatura.LostFocus
        Call SemFocus(Me, txt_NrFatura, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Same Letras call as the origin fields; no formatting runs for this box.
    ''' </summary>
    Private Sub txt_NrFatura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrFatura.KeyPress
        Call Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The purchase-order code is the one field in this file that passes 1 as ComFocus's last
    ''' argument.
    ''' </summary>
    Private Sub ed_Ordem_Compra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Ordem_Compra.GotFocus
        Call ComFocus(Me, ed_Ordem_Compra, "Código da Ordem de Compra.", 1)
    End Sub

    Private Sub ed_Ordem_Compra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Ordem_Compra.LostFocus
        Call SemFocus(Me, ed_Ordem_Compra, Tipo_Campo.Outros)
    End Sub

    Private Sub ed_Ordem_Compra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Ordem_Compra.KeyPress
        ' Integer codes go through Numeros, which, unlike NumerosD, is given only the key code and
        ' not the current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' KeyDown offers a keyboard route to the purchase-order lookup.
    ''' </summary>
    Private Sub ed_Ordem_Compra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Ordem_Compra.KeyDown
        Try
            ' The lookup key is whatever key code Variaveis.Cd_Campo_Pesq holds, compared with
            ' e.KeyCode.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The KeyEventArgs is passed on as plain EventArgs; btn_Ordem_Compra_Click has no
                ' Handles clause, so this call is its only caller in this file.
                Call btn_Ordem_Compra_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                 "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed purchase-order code against the database view, fills the order and
    ''' supplier labels and the supplier code, and keeps focus only when the code is numeric but not
    ''' found.
    ''' </summary>
    Private Sub ed_Ordem_Compra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Ordem_Compra.Validating

        ' The recordset is created up front so the catch block can close it whichever step fails.
        Dim rs As New Recordset

        Try
            ' An empty code shows the required-field error and clears the order label, but leaves
            ' e.Cancel False, so the user can still move away.
            If ed_Ordem_Compra.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Ordem_Compra, "Código da Ordem de Compra é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                ' Clearing the label keeps it from showing the name of a previously resolved
                ' order.
                lbl_Ordem_Compra.Text = ""
                Exit Sub
            End If

            ' The placeholder text skips the lookup without changing the error or the labels.
            If ed_Ordem_Compra.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text reaches the query, because the code is concatenated straight into
            ' the SQL.
            If IsNumeric(ed_Ordem_Compra.Text) = True Then
                ' The status message is set and DoEvents pumps pending messages so it is painted
                ' before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Compra."
                ' DoEvents also processes other queued input, so other handlers can run here
                ' before the lookup starts.
                System.Windows.Forms.Application.DoEvents()

                Dim sSql As String

                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For example, typing 123 produces WHERE CD_ORDEM_COMPRA = 123 against
                    ' DBO.SEL_COMPRAS_ORDEM_COMPRA.
                    sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.SEL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = " & ed_Ordem_Compra.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sSql)
                    sSql = String.Empty

                    ' A client-side cursor is set before opening, which lets RecordCount report
                    ' the row count checked here.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Ordem_Compra, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancel is set only on this path, so a numeric code with no matching
                        ' order keeps focus in the box until it is fixed.
                        e.Cancel = True
                    Else
                        ' Only the current row, the first after opening, is read; DS_ENTIDADE
                        ' fills both the order label and the supplier label.
                        lbl_Ordem_Compra.Text = .Fields("DS_ENTIDADE").Value
                        ' The supplier code box receives CD_ENTIDADE from the same row, so
                        ' choosing an order also selects its supplier.
                        txt_Fornecedor.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value

                        ' Passing an empty message to Provider_Erro is how the earlier error icon
                        ' is cleared after a successful lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Ordem_Compra, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Close runs on both the found and not-found paths before the reference is
                    ' dropped.
                    .Close()
                End With

                ' The reference is released only after Close. After an exception the catch path
                ' closes the recordset.
                rs = Nothing
            Else
                ' Non-numeric text clears the label and shows the required-field error without
                ' cancelling, the same handling as an empty box.
                lbl_Ordem_Compra.Text = ""

                ' The message is the same as for an empty code, so the user sees no separate text
                ' for a malformed one.
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Ordem_Compra, "Código da Ordem de Compra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The catch closes the recordset through Fechar_Recordset before reporting, since the
            ' normal Close may not have been reached.
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the purchase-order search window; it runs only through the KeyDown shortcut in this
    ''' file.
    ''' </summary>
    Private Sub btn_Ordem_Compra_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Variaveis.frm_Nome is set to this form's name before the search opens, so it holds
            ' this caller while the search runs.
            Variaveis.frm_Nome = Me.Name
            ' Centra_Pesquisa receives the search form, a form name string and two False flags.
            Call Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Change history is available only when txt_Codigo holds a number; with no numeric code the
    ''' click does nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Unlike the other handlers this one has no Try block, so an exception from
        ' Centra_Pesquisa is not routed to Trata_Erros.
        If IsNumeric(txt_Codigo.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Other-values box, handled by the standard value-field pattern.
    ''' </summary>
    Private Sub txt_VlOutras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.GotFocus
        Call ComFocus(Me, txt_VlOutras, "Outros Valores.", 0)
    End Sub

    Private Sub txt_VlOutras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOutras.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOutras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOutras.LostFocus
        Call SemFocus(Me, txt_VlOutras, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlOutras_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras.Validating
        Try
            ' Skip on the txt_DescCampo text, else run the shared formatting.
            If txt_VlOutras.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' PIS value box; the PIS/COFINS value, percentage and base boxes that follow all share one
    ''' identical pattern.
    ''' </summary>
    Private Sub txt_VlPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPis.GotFocus
        Call ComFocus(Me, txt_VlPis, "Valor do PIS.", 0)
    End Sub

    Private Sub txt_VlPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPis.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPis.LostFocus
        Call SemFocus(Me, txt_VlPis, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlPis.Validating
        Try
            If txt_VlPis.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' No PIS figure is computed in this handler; the only work after the skip check is the
            ' shared formatting.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' PIS percentage, filtered and formatted like the money fields.
    ''' </summary>
    Private Sub txt_PrPis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis.GotFocus
        Call ComFocus(Me, txt_PrPis, "Percentual de PIS.", 0)
    End Sub

    Private Sub txt_PrPis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrPis.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrPis_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrPis.LostFocus
        Call SemFocus(Me, txt_PrPis, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_PrPis_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrPis.Validating
        Try
            If txt_PrPis.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Form-wide formatting after the placeholder check.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' COFINS value box.
    ''' </summary>
    Private Sub txt_VlCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCofins.GotFocus
        Call ComFocus(Me, txt_VlCofins, "Valor do COFINS.", 0)
    End Sub

    Private Sub txt_VlCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCofins.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCofins.LostFocus
        Call SemFocus(Me, txt_VlCofins, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCofins.Validating
        Try
            If txt_VlCofins.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Form-wide formatting after the placeholder check.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' COFINS percentage box.
    ''' </summary>
    Private Sub txt_PrCofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins.GotFocus
        Call ComFocus(Me, txt_PrCofins, "Percentual de COFINS.", 0)
    End Sub

    Private Sub txt_PrCofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrCofins.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrCofins.LostFocus
        Call SemFocus(Me, txt_PrCofins, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_PrCofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrCofins.Validating
        Try
            If txt_PrCofins.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared PIS/COFINS calculation base, wired like the other value fields.
    ''' </summary>
    Private Sub txt_VlBase_Pis_Cofins_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Pis_Cofins.GotFocus
        Call ComFocus(Me, txt_VlBase_Pis_Cofins, "Base de Cálculo do Pis/Cofins.", 0)
    End Sub

    Private Sub txt_VlBase_Pis_Cofins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Pis_Cofins.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Pis_Cofins_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Pis_Cofins.LostFocus
        Call SemFocus(Me, txt_VlBase_Pis_Cofins, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlBase_Pis_Cofins_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Pis_Cofins.Validating
        Try
            If txt_VlBase_Pis_Cofins.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unit value in currency, the one value box whose validation also writes to another box.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        Call ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        Call SemFocus(Me, txt_VlUnitario_Moeda, Tipo_Campo.Outros)
    End Sub

    ''' <summary>
    ''' Converts the currency unit value to the local unit value using the exchange rate in
    ''' txt_VlCotacao, then reformats.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            If txt_VlUnitario_Moeda.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text skips the conversion but still reaches Formata_Campos.
            If IsNumeric(txt_VlUnitario_Moeda.Text) = True Then
                ' The product is computed as Double and assigned to Text, for example 2.5 × 5.2
                ' gives 13; txt_VlCotacao is not checked first, so an empty or non-numeric rate
                ' makes CDbl throw.
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(txt_VlCotacao.Text)
            End If

            ' The conversion runs before Formata_Campos so the newly written txt_VlUnitario is
            ' formatted in the same pass.
            Call Formata_Campos()
        Catch ex As Exception
            ' A CDbl failure on either box lands here, and in that case Formata_Campos is skipped
            ' for this validation.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ICMS calculation base, handled by the standard value-field pattern.
    ''' </summary>
    Private Sub txt_VlBase_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ICMS.GotFocus
        Call ComFocus(Me, txt_VlBase_ICMS, "Base de Cálculo do ICMS.", 0)
    End Sub

    Private Sub txt_VlBase_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_ICMS.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ICMS.LostFocus
        Call SemFocus(Me, txt_VlBase_ICMS, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlBase_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_ICMS.Validating
        Try
            If txt_VlBase_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Internal freight value box.
    ''' </summary>
    Private Sub txt_VlFrete_Interno_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Interno.GotFocus
        Call ComFocus(Me, txt_VlFrete_Interno, "Valor do Frete Interno.", 0)
    End Sub

    Private Sub txt_VlFrete_Interno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_Interno.KeyPress
        ' Same NumerosD keystroke filter.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_Interno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Interno.LostFocus
        Call SemFocus(Me, txt_VlFrete_Interno, Tipo_Campo.Outros)
    End Sub

    Private Sub txt_VlFrete_Interno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Interno.Validating
        Try
            ' Skip on the txt_DescCampo text, else run the shared formatting.
            If txt_VlFrete_Interno.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Transfer credit value box; in this file it has only the GotFocus caption call.
    ''' </summary>
    Private Sub txt_VlCredito_Transferencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCredito_Transferencia.GotFocus
        Call ComFocus(Me, txt_VlCredito_Transferencia, "Valor do Crédito de Tranferência.", 0)
    End Sub

End Class
