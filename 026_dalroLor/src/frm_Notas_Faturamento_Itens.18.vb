' Event handlers for one invoice item form cover the unit-price reason, the ICMS rate, the item
' discount, links that open lookup forms and the sales-order entity code. Most fields share the
' same cycle: ComFocus on focus, a keystroke filter through NumerosD or Numeros, SemFocus on
' leaving, then a Validating handler that reformats through Formata_Campos and recalculates. The
' discount percent and discount value are kept in step: whichever one is validated is checked
' against the item total, promotion rules and payment-method limits, and then rewrites the other.
' The handlers pass shared flags such as X_Editou, X_Autorizou_Credito, frm_Chamou and
' Codigo_Pesquisado to and from the forms they open, so each opened form must set its flag before
' control returns here.
Imports ADODB
Imports System.ComponentModel
Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validation skips when the text equals txt_DescCampo. A reason that is blank after trimming
    ''' gets an error icon; any other text clears the icon. e.Cancel is never set, so focus can
    ''' still leave the field.
    ''' </summary>
    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        If txt_Motivo_VlUnitario.Text = txt_DescCampo Then
            Exit Sub
        End If
        If Trim(txt_Motivo_VlUnitario.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
    End Sub
#Region "ALIQUOTA ICMS"

    Private Sub txt_Aliquota_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        SemFocus(Me, txt_Aliquota_ICMS, 1)
    End Sub
    ''' <summary>
    ''' Formata_Campos runs before AtualizarValorUnitarioSt, so the recalculation reads the newly
    ''' formatted rate. Errors are passed to Trata_Erros together with this handler's name, so they
    ''' do not propagate.
    ''' </summary>
    Private Sub txt_Aliquota_ICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_ICMS.Validating

        Try
            If txt_Aliquota_ICMS.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
            Call AtualizarValorUnitarioSt()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The commission detail opens only when lbl_ID holds a number, which means an item record is
    ''' loaded.
    ''' </summary>
    Private Sub btn_Detalhamento_Comissoes_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Comissoes.Click
        If IsNumeric(lbl_ID.Text) Then
            Centra_Detalhamento(frm_Notas_Faturamento_Itens_Comissao, 0)
        End If
    End Sub

#Region "Percentual do Desconto"
    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    ''' <summary>
    ''' The discount percent is processed only when Enter is pressed. Values above 100 are rejected,
    ''' while exactly 100 is accepted.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Formata_Campos()

                If CDbl(txt_PrDesconto.Text) > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
                    ' Both discount fields go back to zero together so that the percent and the
                    ' value never disagree.
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                End If

                ' The payment-method limit is checked here only when lbl_PrDesconto_Cascata holds
                ' a value. KeyDown fires before KeyPress clears that label, so the label still
                ' holds the cascade result at this point.
                If lbl_PrDesconto_Cascata.Text <> "" Then
                    ' The flag is cleared before the authorization form can open. Only that form
                    ' setting it to True lets a discount above the limit stand.
                    X_Autorizou_Credito = False
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
                    ' DoEvents lets the status text repaint before the database lookup blocks the
                    ' form.
                    Application.DoEvents()

                    Dim strVlMaximoDesconto As String = ""
                    ' The maximum is read for the payment-form code on the parent invoice form.
                    ' Val turns a non-numeric code into 0.
                    strVlMaximoDesconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Val(frm_Notas_Faturamento.txt_FrPagto.Text), "", "")
                    ' A missing or non-numeric maximum becomes 0. The check below treats 0 as no
                    ' limit.
                    If Not IsNumeric(strVlMaximoDesconto) Then
                        strVlMaximoDesconto = 0
                    End If

                    If strVlMaximoDesconto > 0 Then
                        ' For example, a maximum of 5 with 8 entered shows the message and opens
                        ' the authorization form. The code reads X_Autorizou_Credito right after
                        ' the call, so it relies on that form being finished by then.
                        If CDbl(txt_PrDesconto.Text) > CDbl(strVlMaximoDesconto) Then
                            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & strVlMaximoDesconto, vbExclamation, My.Application.Info.Title)
                            frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If Not X_Autorizou_Credito Then
                                txt_PrDesconto.Text = 0
                                txt_VlDesconto.Text = 0
                                txt_PrDesconto.Focus()
                                Call Formata_Campos()
                                Exit Sub
                            End If
                        End If
                    End If

                End If

                If Trim(lbl_PrDesconto_Cascata.Text) = "" AndAlso txt_PrDesconto.Text = txt_DescCampo Then
                    txt_VlDesconto.Text = (CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100))

                End If
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every keystroke clears the cascade label, so a cascade result stays only if nothing is typed
    ''' after the cascade form fills it. Typing '+' opens the cascade discount form, with frm_Chamou
    ''' telling it which form called.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        lbl_PrDesconto_Cascata.Text = ""
        If e.KeyChar = "+" Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Pedidos_Desconto_Cascata)
        End If

        ' X_Editou marks that the user typed in this field. ValidandoPercentualDesconto reads it
        ' to decide whether the special-condition shortcut may apply.
        X_Editou = True

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub
    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating
        ValidandoPercentualDesconto()
    End Sub

    ''' <summary>
    ''' The percent is validated in this order: range, then the promotion rule, then the
    ''' payment-method rule. Only then is the discount value derived from it. Every rejection zeroes
    ''' both fields, refocuses the percent field and exits before the value is recomputed.
    ''' </summary>
    Private Sub ValidandoPercentualDesconto()
        Try
            If txt_PrDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Call Formata_Campos()
                Exit Sub
            End If
            ' A promotional item takes no discount unless the user holds the promotion-discount
            ' permission. A percent of zero still passes.
            If X_Permite_Desconto_Item_Promocao = False AndAlso X_Produto_Promocao Then
                If CDbl(txt_PrDesconto.Text) > 0 Then
                    MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", vbExclamation, My.Application.Info.Title)
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                End If
            End If
            ' Valida_PrDesconto_Forma_Pagamento is skipped only in one case: the field was not
            ' typed in, the special-condition permission is on, lbl_Desconto_especial is above
            ' zero and the percent is within it. For example, with a special limit of 12, a
            ' percent of 10 skips the check and 15 runs it. Every other path runs the check.
            If Not X_Editou Then
                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                    If Trim(lbl_Desconto_especial.Text) <> "" Then
                        If CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then

                        Else
                            Valida_PrDesconto_Forma_Pagamento()
                        End If
                    Else
                        Valida_PrDesconto_Forma_Pagamento()
                    End If
                Else
                    Valida_PrDesconto_Forma_Pagamento()
                End If
            Else
                Valida_PrDesconto_Forma_Pagamento()
            End If

            Call Formata_Campos()
            ' The value is the total times the percent over 100, rounded to two places with
            ' ArredondamentoAbnt. For example, a total of 199.90 at 7.5% gives 14.9925, which
            ' becomes 14.99.
            txt_VlDesconto.Text = _regrasCalculo.ArredondamentoAbnt(ed_VlTotal.Text * (CDbl(txt_PrDesconto.Text) / 100), 2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Valor do Desconto"
    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    ''' <summary>
    ''' The character is filtered first, then X_Editou is set, so the value validation sees that the
    ''' user typed in this field.
    ''' </summary>
    Private Sub txt_VlDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        X_Editou = True
    End Sub

    Private Sub txt_VlDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.LostFocus
        SemFocus(Me, txt_VlDesconto, 1)
    End Sub
    ''' <summary>
    ''' This handler mirrors the percent validation but starts from the money amount. It checks the
    ''' value against the total, then the promotion rule, then the payment-method rule, and
    ''' afterwards derives the percent and runs the payment-form percentage check.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            ' The value may equal the total, which is a 100% discount, but may not exceed it.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Call Formata_Campos()
                Exit Sub
            End If
            ' This flag is cleared here and read again before
            ' Get_Verifica_Percentual_Desconto_FrPagto. Only the calls made between those two
            ' points can set it to True and skip that final check.
            X_Verifica_Configuracao = False
            If X_Permite_Desconto_Item_Promocao = False AndAlso X_Produto_Promocao Then
                If CDbl(txt_VlDesconto.Text) > 0 Then
                    MsgBox("Usuário sem permissão para aplicar desconto em produto de promoção!", vbExclamation, My.Application.Info.Title)
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Focus()
                    Call Formata_Campos()
                    Exit Sub
                End If
            End If

            If Not X_Editou Then
                If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                    If Trim(lbl_Desconto_especial.Text) <> "" Then
                        ' This compares the percentage of the new value, as the percentage field
                        ' is recomputed from the value only after these checks.
                        If CDbl(lbl_Desconto_especial.Text) > 0 And If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100) <= CDbl(lbl_Desconto_especial.Text) Then

                        Else
                            ' This runs whenever the special-condition shortcut does not apply,
                            ' following the same branching as the percent handler.
                            Valida_VlDesconto_Forma_Pagamento()
                        End If
                    Else
                        Valida_VlDesconto_Forma_Pagamento()
                    End If
                Else
                    Valida_VlDesconto_Forma_Pagamento()
                End If
            Else
                Valida_VlDesconto_Forma_Pagamento()
            End If

            ' The percent is derived from the value and becomes 0 when the total is 0, which
            ' avoids dividing by zero. For example, a discount of 30 on a total of 200 gives 15.
            txt_PrDesconto.Text = If(CDbl(ed_VlTotal.Text) = 0, 0.0, CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100)

            ' The cascade label is cleared because the percent now comes straight from the value
            ' and not from a cascade.
            lbl_PrDesconto_Cascata.Text = ""
            Call Formata_Campos()

            ' X_Autorizou_Credito is reset before the payment-form check, so any earlier
            ' authorization does not carry over to this new value.
            X_Autorizou_Credito = False

            If X_Verifica_Configuracao = False Then
                Get_Verifica_Percentual_Desconto_FrPagto(False, True)
            End If

            ' Error icons on both discount fields are cleared only after every check has passed.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The product form opens modally with the current code preselected in Codigo_Pesquisado.
    ''' frm_Nome and frm_Chamou tell it that it was opened from this form.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If
        ' The existing error text is saved so it can be restored unchanged if the field comes back
        ' still equal to txt_DescCampo.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        CentraMDIFilho_Modal(frm_Materiais)
        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Produto.Text) Then
            ' A numeric code is validated by calling the Validating handler directly. Its
            ' CancelEventArgs is discarded, so a Cancel set inside it has no effect here.
            Dim ee As New System.ComponentModel.CancelEventArgs
            txt_Produto_Validating(Me, ee)
            txt_Produto.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This follows the same pattern as the product link: preset the code, save the error text,
    ''' open frm_CME modally, then restore the error or revalidate.
    ''' </summary>
    Private Sub lkb_CME_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_CME.Text) Then
            Codigo_Pesquisado = txt_CME.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))
        CentraMDIFilho_Modal(frm_CME)
        If txt_CME.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_CME.Text) Then
            Dim ee As New System.ComponentModel.CancelEventArgs
            txt_CME_Validating(Me, ee)
            txt_CME.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This follows the same pattern as the product link, using the seller field and frm_Vendedor.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Vendedor))
        CentraMDIFilho_Modal(frm_Vendedor)
        If txt_Vendedor.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Vendedor.Text) Then
            Dim ee As New System.ComponentModel.CancelEventArgs
            txt_Vendedor_Validating(Me, ee)
            txt_Vendedor.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This follows the same pattern as the product link, using the lot field and frm_Lotes.
    ''' </summary>
    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Lote.Text) Then
            Codigo_Pesquisado = txt_Lote.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))
        CentraMDIFilho_Modal(frm_Lotes)
        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Lote.Text) Then
            Dim ee As New System.ComponentModel.CancelEventArgs
            txt_Lote_Validating(Me, ee)
            txt_Lote.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The change history opens only for an item that has a numeric ID. frm_Nome carries this
    ''' form's name to the search form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_VlUnitario_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub
    ''' <summary>
    ''' The unit price in local currency is the foreign-currency price times the rate in
    ''' txt_VlCotacao on the parent invoice form. For example, 10 at a rate of 5.2 gives 52.
    ''' Non-numeric input leaves the unit price unchanged and keeps any existing error icon, but the
    ''' fields are still reformatted.
    ''' </summary>
    Private Sub txt_VlUnitario_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(frm_Notas_Faturamento.txt_VlCotacao.Text)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Venda_Ordem_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Venda_Ordem.GotFocus
        ComFocus(Me, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem.", 0)
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Venda_Ordem.LostFocus
        SemFocus(Me, txt_Entidade_Venda_Ordem, 1)
    End Sub

    Private Sub txt_Entidade_Venda_Ordem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade_Venda_Ordem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A key matching Cd_Campo_Pesq runs the entity search button's click handler directly, passing
    ''' the KeyEventArgs along as its EventArgs.
    ''' </summary>
    Private Sub txt_Entidade_Venda_Ordem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade_Venda_Ordem.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Venda_Ordem_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Venda_Ordem_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade_Venda_Ordem.Validating
        Try
            ' An empty code gets the required error before the txt_DescCampo check runs.
            If txt_Entidade_Venda_Ordem.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código do Entidade Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Entidade_Venda_Ordem.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade Venda Ordem."
                Application.DoEvents()
                ' A client-side cursor is used so that RecordCount gives the real row count, which
                ' the check below depends on.
                Dim X_RecordSet As New Recordset
                Dim SQL As String
                With X_RecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only entities flagged with X_CLIENTE = 1 match the code.
                    SQL = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Entidade_Venda_Ordem.Text) & " AND X_CLIENTE = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, X_RecordSet, SQL)
                    SQL = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown code cancels validation, which keeps focus in the field until
                        ' a valid code is entered.
                        e.Cancel = True
                    Else
                        lbl_Entidade_Venda_Ordem.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    X_RecordSet = Nothing
                End With
            Else
                ' Non-numeric text clears the entity name and marks the field as required, but
                ' does not cancel validation.
                lbl_Entidade_Venda_Ordem.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
