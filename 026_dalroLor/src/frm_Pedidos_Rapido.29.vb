' Handles data entry for one order item on a quick-order form: the lot, commission, discount
' value, discount percentage and product fields. Lot validation looks the code up in SEL_LOTES,
' appends its details to txt_OBS_Produto, and rejects lot codes that are not found or are expired.
' The discount value and percentage handlers each derive the other field from ed_VlTotal and run
' the payment-form checks. Both also apply ValidarRegraDescontoMinimoItem, and Formata_Campos runs
' after each change. Keystrokes in either discount field set X_Editou, which decides whether the
' payment-form discount check is ever skipped.
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty lot code shows the required message and clears lbl_Lote, but does not set e.Cancel,
    ''' so focus can still leave.
    ''' </summary>
    Private Sub txt_Lote_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            If txt_Lote.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, _
                "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Lote.Text = ""
                Exit Sub
            Else
                ' The lookup runs only when the text differs from txt_DescCampo. Non-numeric text
                ' skips the query and only clears the label and the error icon.
                If txt_Lote.Text <> txt_DescCampo Then
                    If IsNumeric(txt_Lote.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                        ' DoEvents lets the status bar repaint before the blocking query starts.
                        System.Windows.Forms.Application.DoEvents()
                        Dim t_rst As New ADODB.Recordset
                        Dim t_Sql As String
                        With t_rst
                            Try
                            .ActiveConnection = CnBanco
                            ' A client-side cursor gives a real RecordCount, which the zero-row
                            ' test below depends on.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            t_Sql = "SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO " & _
                            "FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, t_rst, t_Sql)
                            t_Sql = String.Empty
                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, _
                                "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else
                                lbl_Lote.Text = .Fields("DS_LOTE").Value
                                ' The lot details are appended to whatever the observation already
                                ' holds. Validating a second lot adds a second block rather than
                                ' replacing the first. A null field adds only its trailing space,
                                ' so "Lote: L1 Safra: 22" may be followed by extra blanks.
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Lote: " & .Fields("DS_LOTE").Value & " "
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & _
                                IIf(IsDBNull(.Fields("CD_SAFRA").Value), "", "Safra: " & .Fields("CD_SAFRA").Value) & " "
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & _
                                IIf(IsDBNull(.Fields("DS_SAFRA").Value), "", .Fields("DS_SAFRA").Value) & " "
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & _
                                IIf(IsDBNull(.Fields("DS_ESPECIE").Value), "", "Espécie: " & .Fields("DS_ESPECIE").Value) & " "
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & _
                                IIf(IsDBNull(.Fields("DS_PENEIRA").Value), "", "Peneira: " & .Fields("DS_PENEIRA").Value) & " "
                                txt_OBS_Produto.Text = txt_OBS_Produto.Text & _
                                IIf(IsDBNull(.Fields("DS_CERTIFICADO").Value), "", "Certificado: " & .Fields("DS_CERTIFICADO").Value) & " "
                                ' The error is cleared before the expiry check, so if a message
                                ' remains on the field it is the expiry one.
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                                If Verifica_Lote_Vencido(txt_Lote.Text) = True Then
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, _
                                    "Lote Informado Está Vencido.", ErrorIconAlignment.MiddleLeft)
                                    e.Cancel = True
                                End If
                            End If
                            Finally
                                ' Finally closes the recordset even when a field read or
                                ' Verifica_Lote_Vencido throws. The outer Catch then reports the
                                ' exception.
                                Fechar_Recordset(t_rst)
                            End Try
                        End With
                        t_rst = Nothing
                    Else
                        lbl_Lote.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(sender As System.Object, e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' The lot search opens only when a numeric product code is present. The form name is
            ' stored in frm_Chamou and frm_Nome before the search form is shown.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub
            frm_Chamou = Me.Name
            frm_Nome = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrComissao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrComissao.GotFocus
        Call ComFocus(Me, txt_PrComissao, "Percentual de Comissão.", 0)
    End Sub

    Private Sub txt_PrComissao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' NumerosD receives the key's character code and the active control's current text. The
        ' code it returns replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrComissao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrComissao.LostFocus
        Call SemFocus(Me, txt_PrComissao, 1)
    End Sub

    Private Sub txt_PrComissao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        Try
            ' An unchanged commission value skips reformatting.
            If txt_PrComissao.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlDesconto_Produto.GotFocus
        Call ComFocus(Me, txt_VlDesconto_Produto, "Valor do Desconto do Item.", 0)
    End Sub

    Private Sub txt_VlDesconto_Produto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        ' X_Editou marks a keyboard edit. Once it is True, Validating always calls
        ' Valida_VlDesconto_Forma_Pagamento, with no exemption for a special discount.
        X_Editou = True
    End Sub

    Private Sub txt_VlDesconto_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlDesconto_Produto.LostFocus
        Call SemFocus(Me, txt_VlDesconto_Produto, 1)
    End Sub

    Private Sub txt_VlDesconto_Produto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto_Produto.Validating
        Try
        If txt_VlDesconto_Produto.Text <> txt_DescCampo Then

            ' The minimum-sale rule runs first and may zero the discount before it is compared
            ' with the total.
            ValidarRegraDescontoMinimoItem()

            ' A discount above the item total resets both discount fields to zero and refocuses.
            ' e.Cancel is not set.
            If CDbl(txt_VlDesconto_Produto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_VlDesconto_Produto.Text = 0.00
                txt_PrDesconto_Produto.Text = 0
                txt_VlDesconto_Produto.Focus()
                Call Formata_Campos()
                Exit Sub
            Else
                ' X_Verifica_Configuracao_Item is reset before validation and read afterwards. It
                ' decides whether the per-item payment-form percentage check also runs.
                X_Verifica_Configuracao_Item = False
                If X_Editou = False Then
                    ' The payment validation is skipped only when all of these hold: the field was
                    ' not typed in, the special-condition permission is on, and
                    ' lbl_Desconto_especial is non-blank and positive. The percentage in
                    ' txt_PrDesconto_Produto must also be at most that value. This is still the
                    ' old percentage, since it is recomputed only below. For example, with a label
                    ' of 10, a stored 8 skips the check and a stored 12 runs it.
                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            If (CDbl(lbl_Desconto_especial.Text) > 0) And (CDbl(txt_PrDesconto_Produto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then
                            Else
                                Call Valida_VlDesconto_Forma_Pagamento()
                            End If
                        Else
                            Call Valida_VlDesconto_Forma_Pagamento()
                        End If
                    Else
                        Call Valida_VlDesconto_Forma_Pagamento()
                    End If
                Else
                    Call Valida_VlDesconto_Forma_Pagamento()
                End If
                ' Percentage = discount / total × 100, with 0 when the total is 0 to avoid
                ' dividing by zero. For example, 15 off 200 gives 7.5.
                txt_PrDesconto_Produto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0, CDbl(txt_VlDesconto_Produto.Text) / CDbl(ed_VlTotal.Text) * 100)
                Call Formata_Campos()
                X_Autorizou_Credito = False
                If X_Verifica_Configuracao_Item = False Then
                    Call Get_Verifica_Percentual_Desconto_FrPagto_Item(False, True)
                End If
                ' Both fields' error icons are cleared because the value and the percentage were
                ' just made consistent.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Produto, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Produto, "", ErrorIconAlignment.MiddleLeft)
                Call Formata_Campos()
            End If
        End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the saved totals of the order's other items and adds this item's total minus its
    ''' discount. The result is compared with the payment form's VL_MINIMO_VENDA_PERMITIR_DESCONTO,
    ''' and a minimum of zero disables the rule. For example, other items at 300 plus an item of 250
    ''' with 50 off gives 500. Against a minimum of 600, both discount fields are zeroed. Exceptions
    ''' are reported, not rethrown, so callers carry on.
    ''' </summary>
    Private Sub ValidarRegraDescontoMinimoItem()
        Try
            ' When ed_Item is empty the filter uses item 0, so every saved item counts. COALESCE
            ' returns 0 when there are no other rows.
            Dim totalProdutosSemEsteIten As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT COALESCE(SUM(VL_TOTAL),0) AS VL_TOTAL FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {CLng(txt_Codigo.Text)} AND CD_ITEM <> {If(String.IsNullOrEmpty(ed_Item.Text), 0, CLng(ed_Item.Text))}")
            Dim totalProduto As Decimal = Convert.ToDecimal(ed_VlTotal.Text) - Convert.ToDecimal(txt_VlDesconto_Produto.Text)
            Dim totalPedido As Decimal = totalProduto + totalProdutosSemEsteIten
            Dim vl_minimo_permitir_venda_minimo_permitir As Decimal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT VL_MINIMO_VENDA_PERMITIR_DESCONTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {CLng(txt_FrPagto.Text)}")

            If vl_minimo_permitir_venda_minimo_permitir > 0 AndAlso totalPedido < vl_minimo_permitir_venda_minimo_permitir Then
                txt_VlDesconto_Produto.Text = 0.00
                txt_PrDesconto_Produto.Text = 0
                ' {0:N} shows both amounts with thousands separators and two decimals in the
                ' current culture.
                MessageBox.Show($"Desconto não permitido, valor de venda inferior ao mínimo permitido. Total Produtos/Serviços: {String.Format("{0:N}", totalPedido)}. Mínimo permitido: {String.Format("{0:N}", vl_minimo_permitir_venda_minimo_permitir)}")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrDesconto_Produto.GotFocus
        Call ComFocus(Me, txt_PrDesconto_Produto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_Produto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto_Produto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        X_Editou = True
    End Sub

    Private Sub txt_PrDesconto_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrDesconto_Produto.LostFocus
        Call SemFocus(Me, txt_PrDesconto_Produto, 1)
    End Sub

    Private Sub txt_PrDesconto_Produto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto_Produto.Validating
        ' Formata_Campos runs before the range check, so the check reads the formatted text.
        If txt_PrDesconto_Produto.Text <> txt_DescCampo Then
            Call Formata_Campos()
            ' Any percentage above 100 resets both fields to zero and refocuses, without
            ' cancelling validation.
            If CDbl(txt_PrDesconto_Produto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_PrDesconto_Produto.Text = 0
                txt_VlDesconto_Produto.Text = 0
                txt_PrDesconto_Produto.Focus()
                Call Formata_Campos()
                Exit Sub
            Else
                ' This uses the same gating as the value path. Here txt_PrDesconto_Produto already
                ' holds the newly entered percentage.
                If X_Editou = False Then
                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            If (CDbl(lbl_Desconto_especial.Text) > 0) And (CDbl(txt_PrDesconto_Produto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then
                            Else
                                Call Valida_PrDesconto_Forma_Pagamento()
                            End If
                        Else
                            Call Valida_PrDesconto_Forma_Pagamento()
                        End If
                    Else
                        Call Valida_PrDesconto_Forma_Pagamento()
                    End If
                Else
                    Call Valida_PrDesconto_Forma_Pagamento()
                End If
                ' Value = total × percentage / 100; for example, 7.5% of 200 gives 15. The
                ' minimum-sale rule runs after this derivation, unlike in the value path, and can
                ' zero both fields.
                txt_VlDesconto_Produto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto_Produto.Text) / 100)
                ValidarRegraDescontoMinimoItem()
                Call Formata_Campos()
            End If
        End If
    End Sub

    Private Sub txt_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras filters each typed character, with the flag passed as True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key stored in Cd_Campo_Pesq opens the product search, passing the
            ' KeyEventArgs on as event args.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Produto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
