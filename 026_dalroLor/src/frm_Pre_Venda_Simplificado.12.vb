' Validates and saves the item-level discount, unit price and price-override reason on the
' simplified pre-sale form. It enforces per-payment-method caps read from
' TBL_FINANCEIRO_FORMAS_PAGAMENTO: VL_MAXIMO_DESCONTO for the value and PR_MAXIMO_DESCONTO for the
' percent, where zero or a non-numeric result counts as no cap. A discount above a cap opens
' frm_Autoriza_Credito after setting frm_Chamou, and the shared X_Autorizou_Credito flag then
' decides whether the entry stands or is reset to zero. The discount value and percent are kept in
' step through ed_VlTotal, and Formata_Campos is rerun after each change. Pressing Enter on the
' last editable field asks for confirmation, refuses to change a pre-sale already linked to a
' fiscal coupon in TBL_PDV (reloading it through Localizar instead), and otherwise calls
' Gravar_Itens(0).
Imports ADODB

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Eventos Controles"

    ''' <summary>
    ''' Validates a typed item discount value in four steps: promotion zeroing, the cap against the
    ''' line total, the payment method's value cap, and deriving the percent. It then calls
    ''' Verificar_Percentual_Desconto_Forma_Pagamento(True), unless the value cap already required
    ''' an approval.
    ''' </summary>
    Private Sub txt_VlDesconto_Item_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto_Item.Validating

        ' Returns early while the box still holds the Variaveis.txt_DescCampo text, so that text
        ' never reaches CDbl below.
        If txt_VlDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub
        ' Without a numeric payment method, no limit can be looked up, but the cap against the
        ' total still applies.

        Formata_Campos()

        ' A promotional product takes no item discount; both fields are forced to zero, and the
        ' checks below then run on zero, which passes all of them.
        If X_Produto_Promocao = True Then

            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Text = 0
            Formata_Campos()

        End If

        ' A discount larger than the line total is refused; for example, 120 on a 100 total resets
        ' both discount fields.
        If CDbl(txt_VlDesconto_Item.Text) > CDbl(ed_VlTotal.Text) Then

            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)

            txt_VlDesconto_Item.Text = 0
            txt_PrDesconto_Item.Text = 0
            txt_VlDesconto_Item.Focus()
            Formata_Campos()
            Exit Sub

        End If

        ' Marks that the value cap was exceeded and then approved; when True, the percent check at
        ' the end is skipped, so one discount never triggers two approval requests.
        Dim X_Autorizou As Boolean = False

        frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
        Application.DoEvents()

        Dim X_Valor As String = ""
        ' Busca_Campo_Tabela reads one column for this payment method; a blank or non-numeric
        ' result is turned into 0 on the next line, which the test below treats as no configured
        ' cap.
        If IsNumeric(txt_FrPagto.Text) Then X_Valor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                     "VL_MAXIMO_DESCONTO",
                                     "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                     "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
        If IsNumeric(X_Valor) = False Then X_Valor = 0

        If CDbl(X_Valor) > 0 Then

            If (CDbl(txt_VlDesconto_Item.Text) > CDbl(X_Valor)) Then

                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & X_Valor,
                        vbExclamation + vbOKOnly, My.Application.Info.Title)

                ' Set before the dialog opens; a refusal exits the method, so reaching the end
                ' with True always means the excess was approved.
                X_Autorizou = True

                ' frm_Chamou is set to the bare form name here, while the other checks use
                ' suffixed names, so its value tells which check asked for approval;
                ' X_Autorizou_Credito is read as the outcome right after the call.
                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' Refused: both discount fields go back to zero and focus moves to the percent
                ' box.
                If X_Autorizou_Credito = False Then

                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto_Item.Focus()
                    Formata_Campos()
                    Exit Sub

                End If

            End If

        End If

        ' Derives the percent from the value: a 15 discount on a 300 total gives 15 / 300 * 100 =
        ' 5. A zero total would divide by zero, so the percent is set to 0 instead.
        If CDbl(ed_VlTotal.Text) <> 0 Then txt_PrDesconto_Item.Text = (txt_VlDesconto_Item.Text / ed_VlTotal.Text * 100) Else txt_PrDesconto_Item.Text = 0
        Formata_Campos()

        If X_Autorizou = False Then Call Verificar_Percentual_Desconto_Forma_Pagamento(True)

    End Sub

    ''' <summary>
    ''' Reads both caps for the current payment method, only from rows with X_SOMENTE_VENDA = 1, and
    ''' works in three modes. With neither flag, it presets the item percent to the method's maximum
    ''' and derives txt_VlDesconto from it. X_Verifica_Valor checks txt_VlDesconto against the value
    ''' cap, and X_Verifica_Percentual checks txt_PrDesconto_Item against the percent cap. Both
    ''' flags may be passed together.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False,
                                                         Optional X_Verifica_Percentual As Boolean = False)
        Try

            ' A blank or non-numeric code would break the WHERE clause built below, so in that
            ' case the method does nothing.
            If IsNumeric(txt_FrPagto.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            Dim X_Recordset As New Recordset
            Dim X_Select    As String = ""

            ' A client-side cursor lets RecordCount below report the actual number of rows.
            With X_Recordset
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' State 1 is adStateOpen; closing first lets the recordset be reopened with the
                ' new query.
                If .State = 1 Then .Close()
            End With

            ' The payment code is concatenated into the SQL text and depends on the IsNumeric test
            ' above for a well-formed statement.
            X_Select = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                       "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Recordset, X_Select)
            X_Select = String.Empty

            ' When no row matches (an unknown method, or X_SOMENTE_VENDA not 1), every field is
            ' left untouched and Formata_Campos is skipped.
            If X_Recordset.RecordCount > 0 Then

                If X_Verifica_Valor = False And X_Verifica_Percentual = False Then

                    txt_PrDesconto_Item.Text = X_Recordset.Fields("PR_MAXIMO_DESCONTO").Value

                    ' The text is compared to a number by implicit conversion; for example, a 200
                    ' total with a 10 percent maximum gives txt_VlDesconto = 200 * 0.10 = 20.
                    If txt_PrDesconto_Item.Text > 0 Then
                        txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto_Item.Text / 100)
                    Else
                        txt_VlDesconto.Text = 0
                    End If

                End If

                ' Once an approval has been granted, neither cap is enforced here again until
                ' X_Autorizou_Credito is reset, as txt_VlUnitario_Validating does.
                If X_Autorizou_Credito = False Then

                    If X_Verifica_Valor = True Then
                        ' A cap of 0 means none is configured, so the comparison is skipped.
                        If CDbl(X_Recordset.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then
                            If CDbl(txt_VlDesconto.Text) > CDbl(X_Recordset.Fields("VL_MAXIMO_DESCONTO").Value) Then

                                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & X_Recordset.Fields("VL_MAXIMO_DESCONTO").Value,
                                          vbExclamation + vbOKOnly, My.Application.Info.Title)

                                ' The "_Desconto" suffix separates this request from the
                                ' item-level ones, which set other values of frm_Chamou.
                                frm_Chamou = Me.Name & "_" & "Desconto"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = False Then

                                    ' Refused: the error icon is attached to the value field and
                                    ' both discount fields are zeroed; on approval the icon is
                                    ' cleared instead.
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                    txt_PrDesconto_Item.Text = 0
                                    txt_VlDesconto.Text = 0
                                    txt_VlDesconto.Focus()

                                Else

                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)

                                End If

                            End If
                        End If
                    End If

                    ' Same flow as the value check, applied to the item percent against
                    ' PR_MAXIMO_DESCONTO; on refusal the error marks txt_PrDesconto_Item.
                    If X_Verifica_Percentual = True Then
                        If CDbl(X_Recordset.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then
                            If CDbl(txt_PrDesconto_Item.Text) > CDbl(X_Recordset.Fields("PR_MAXIMO_DESCONTO").Value) Then

                                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & X_Recordset.Fields("PR_MAXIMO_DESCONTO").Value,
                                      vbExclamation + vbOKOnly, My.Application.Info.Title)

                                frm_Chamou = Me.Name & "_" & "Desconto"
                                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = False Then

                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)
                                    txt_PrDesconto_Item.Text = 0
                                    txt_VlDesconto.Text = 0
                                    txt_PrDesconto_Item.Focus()

                                Else

                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

                                End If

                            End If

                        End If

                    End If

                End If

                Call Formata_Campos()

            End If

            ' Reached whether or not a row was found, so the recordset is closed and released on
            ' both paths; an exception skips this and goes to Trata_Erros with the method name.
            With X_Recordset
                .Close()
            End With
            X_Recordset = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' Controles
    Private Sub txt_PrDesconto_Item_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto_Item.GotFocus
        Call ComFocus(Me, txt_PrDesconto_Item, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_Item_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrDesconto_Item.LostFocus
        Call SemFocus(Me, txt_PrDesconto_Item, 1)
    End Sub

    ''' <summary>
    ''' Enter in the percent box applies the promotion rule and the 100 limit and derives the value
    ''' without checking the payment cap. While txtLote is disabled, it then offers to save the
    ''' item.
    ''' </summary>
    Private Sub txt_PrDesconto_Item_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_PrDesconto_Item.KeyDown
        Try
            If e.KeyCode = 13 Then
                Call Formata_Campos()

                If X_Produto_Promocao = True Then

                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0
                    Call Formata_Campos()

                End If

                ' The percent is compared as a number through implicit conversion; 150 is refused,
                ' while 100 is accepted and makes the discount equal the whole total.
                If txt_PrDesconto_Item.Text > 100 Then

                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    txt_PrDesconto_Item.Text = 0
                    txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto_Item.Focus()
                    Call Formata_Campos()
                    Exit Sub

                End If

                ' The KeyPress handler clears this label on every keystroke, so it can only be
                ' non-blank after '+' opened frm_Pedidos_Desconto_Cascata. While it is set, the
                ' existing value is kept; otherwise the value is derived, e.g. a 250 total at 8
                ' percent gives 20.
                If Trim(lbl_PrDesconto_Cascata.Text) = "" Then

                    txt_VlDesconto_Item.Text = (ed_VlTotal.Text) * (txt_PrDesconto_Item.Text / 100)

                End If

                Call Formata_Campos()

                ' Saving from here happens only while txtLote is disabled; otherwise Enter stops
                ' after the recalculation.
                If txtLote.Enabled = False Then

                    If IsNumeric(txtLote.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txtLote, "", ErrorIconAlignment.MiddleLeft)

                    If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' For a stored pre-sale, a numeric NR_CUPOM_FISCAL in TBL_PDV blocks the
                        ' save, and the pre-sale is reloaded through Codigo_Pesquisado and
                        ' Localizar so the screen shows the stored data. A pre-sale without a
                        ' numeric code skips this lookup.
                        If IsNumeric(lbl_Cod.Text) Then

                            Dim X_Cd_Cupom As String = ""

                            X_Cd_Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                            "NR_CUPOM_FISCAL",
                                                            "TBL_PDV",
                                                            "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                            If IsNumeric(X_Cd_Cupom) = True Then

                                MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_Cd_Cupom, vbExclamation + vbOKOnly, My.Application.Info.Title)

                                If IsNumeric(lbl_Cod.Text) Then

                                    Codigo_Pesquisado = lbl_Cod.Text
                                    Call Localizar()

                                End If

                                Exit Sub

                            End If

                        End If

                        ' Reached only after the user confirms and, for a stored pre-sale, after
                        ' no coupon is found.
                        Call Gravar_Itens(0)

                    End If

                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each keystroke clears the cascade label, so a hand-typed percent is derived again on Enter;
    ''' '+' opens frm_Pedidos_Desconto_Cascata. NumerosD then maps the key code against the current
    ''' text, and its result replaces the typed character.
    ''' </summary>
    Private Sub txt_PrDesconto_Item_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Item.KeyPress
        lbl_PrDesconto_Cascata.Text = ""
        If e.KeyChar = "+" Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Unlike the Enter path, this always derives txt_VlDesconto_Item from the percent, even when
    ''' the cascade label is set. For a promotional product, it zeroes both fields and stops before
    ''' any cap check.
    ''' </summary>
    Private Sub txt_PrDesconto_Item_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Item.Validating
        Try
            If txt_PrDesconto_Item.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)
            Call Formata_Campos()

            If X_Produto_Promocao = True Then

                txt_PrDesconto_Item.Text = 0
                txt_VlDesconto_Item.Text = 0
                Call Formata_Campos()
                Exit Sub

            End If

            If (txt_PrDesconto_Item.Text > 100) = True Then

                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_PrDesconto_Item.Text = 0
                txt_VlDesconto_Item.Text = 0
                txt_PrDesconto_Item.Focus()
                Call Formata_Campos()
                Exit Sub

            End If

            Dim X_Percentual As String = ""

            ' Only a numeric payment code is looked up; without one, the percent is accepted
            ' subject only to the 100 limit.
            If txt_FrPagto.Text <> "" And IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
                Application.DoEvents()

                X_Percentual = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                  "PR_MAXIMO_DESCONTO",
                                                  "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                                  "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

                If IsNumeric(X_Percentual) = False Then X_Percentual = 0

                If CDbl(X_Percentual) > 0 Then

                    If (CDbl(txt_PrDesconto_Item.Text) > CDbl(X_Percentual)) Then

                        ' An approval already granted lets a percent above the cap pass without
                        ' opening the dialog.
                        If X_Autorizou_Credito = False Then

                            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & X_Percentual,
                                      vbExclamation + vbOKOnly, My.Application.Info.Title)

                            ' The "_PrDesconto_Item" suffix separates this request from the value
                            ' and order-level ones.
                            frm_Chamou = Me.Name & "_" & "PrDesconto_Item"
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                            If X_Autorizou_Credito = False Then

                                txt_PrDesconto_Item.Text = 0
                                txt_VlDesconto_Item.Text = 0
                                txt_PrDesconto_Item.Focus()
                                Call Formata_Campos()
                                Exit Sub

                            End If

                        End If

                    End If

                End If

            End If

            ' For example, a 300 total at 5 percent gives 300 * 0.05 = 15.
            txt_VlDesconto_Item.Text = (ed_VlTotal.Text) * (txt_PrDesconto_Item.Text / 100)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        Call ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    ''' <summary>
    ''' Enter on the reason field confirms and saves with the same fiscal-coupon guard as the
    ''' percent box, but without the txtLote condition or any discount recalculation.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Motivo_VlUnitario.KeyDown
        If e.KeyCode = 13 Then

            Call Formata_Campos()

            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                If IsNumeric(lbl_Cod.Text) Then

                    Dim X_Cd_Cupom As String = ""

                    X_Cd_Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                    "NR_CUPOM_FISCAL",
                                                    "TBL_PDV",
                                                    "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                    If IsNumeric(X_Cd_Cupom) = True Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_Cd_Cupom, vbExclamation + vbOKOnly, My.Application.Info.Title)

                        If IsNumeric(lbl_Cod.Text) Then

                            Codigo_Pesquisado = lbl_Cod.Text
                            Call Localizar()

                        End If
                        Exit Sub
                    End If

                End If

                Call Gravar_Itens(0)

            End If

        End If
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        Call SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    ''' <summary>
    ''' Only flags a blank reason with the error icon; e.Cancel is never set, so focus can still
    ''' leave the field.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        If txt_Motivo_VlUnitario.Text <> Variaveis.txt_DescCampo Then
            If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown
        ' Enter saves from the unit price only when the price is the last editable input, meaning
        ' the reason box is hidden and the item discount value is disabled; otherwise Enter does
        ' nothing here.
        If txt_Motivo_VlUnitario.Visible = False And txt_VlDesconto_Item.Enabled = False Then

            If e.KeyCode = 13 Then

                Call Formata_Campos()

                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    If IsNumeric(lbl_Cod.Text) Then

                        Dim X_Cd_Cupom As String = ""

                        X_Cd_Cupom = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                                        "NR_CUPOM_FISCAL",
                                                        "TBL_PDV",
                                                        "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                        If IsNumeric(X_Cd_Cupom) Then
                            MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & X_Cd_Cupom, vbExclamation + vbOKOnly, My.Application.Info.Title)

                            If IsNumeric(lbl_Cod.Text) Then
                                Codigo_Pesquisado = lbl_Cod.Text
                                Call Localizar()
                            End If
                            Exit Sub
                        End If

                    End If

                    Call Gravar_Itens(0)

                End If

            End If

        End If
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress

        ' Without a numeric product code, every key is marked handled; NumerosD still runs and
        ' rewrites the character.
        If IsNumeric(txt_Produto.Text) = False Then e.Handled = True
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try

            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
            ' Clearing the shared approval flag means any discount above a cap must be approved
            ' again after the price changes.
            X_Autorizou_Credito = False

            ' Clears the error mark once the price is positive; a zero price leaves any existing
            ' mark in place.
            If txt_VlUnitario.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Copies the typed price table code to its label, only when it is numeric, before
            ' Get_Valor_Minimo_Venda is called.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
            End If

            Call Get_Valor_Minimo_Venda()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

#End Region

End Class
