' Edits one item of an order: the toolbar buttons replay keyboard shortcuts, and the price and
' quantity boxes filter keystrokes as they are typed and recalculate when the user leaves them.
' Leaving the unit price recomputes totals and any automatic discount. It checks that discount
' against the user, payment-form or promotion limit and checks the price against the minimum sale
' value. Both checks can open frm_Autoriza_Credito, which reports back through the shared
' X_Autorizou_Credito flag. Vl_Unitario_Anterior is the reference price that discounts are
' measured against and that rejected entries revert to. Choosing a CME code enables or disables
' the sale-order entity fields based on a lookup in TBL_CME.
Imports Mivorio.Empresarial.Entities
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DAO
Imports Mivorio.Empresarial.Enumerator
Imports Mivorio.Empresarial.IntegracaoTalroLix.Repositorio
Imports Mivorio.Empresarial.IntegracaoTalroLix.ServicoSincronizacao.Sincronizacao
Imports Mivorio.FormBase.Componentes
Imports Mivorio.Empresarial.Negocios
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        ' Records this form as the caller before the search opens. The search must fill txt_CME
        ' first, because the tax and sale-order steps that follow both depend on it.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Get_Impostos(True)
        Get_Venda_Ordem()
    End Sub
    ''' <summary>
    ''' Enables the four sale-order entity controls only when the chosen CME row has X_VENDA_ORDEM
    ''' true. In every other case they are disabled and their error icon is cleared.
    ''' </summary>
    Private Sub Get_Venda_Ordem()
        Try
            ' The numeric guard also keeps non-numeric text out of the WHERE clause built on the
            ' next lines.
            If IsNumeric(txt_CME.Text) Then
                st_Status.Text = "Aguarde... Pesquisando se Natureza Gera Venda Ordem."
                ' DoEvents lets the status bar repaint before the database lookup blocks the UI
                ' thread.
                Application.DoEvents()
                ' Reads X_VENDA_ORDEM from TBL_CME for CD_CME equal to the typed code and converts
                ' the result to Boolean.
                If CType(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VENDA_ORDEM", "TBL_CME", "CD_CME = " & txt_CME.Text, "", ""), Boolean) Then
                    txt_Entidade_Venda_Ordem.Enabled = True
                    lbl_Entidade_Venda_Ordem.Enabled = True
                    btn_Entidade_Venda_Ordem.Enabled = True
                    lab_Entidade_Venda_Ordem.Enabled = True
                Else
                    txt_Entidade_Venda_Ordem.Enabled = False
                    lbl_Entidade_Venda_Ordem.Enabled = False
                    btn_Entidade_Venda_Ordem.Enabled = False
                    lab_Entidade_Venda_Ordem.Enabled = False
                    ' Passing an empty message removes any error icon left on the entity box,
                    ' since the field can no longer be filled.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                txt_Entidade_Venda_Ordem.Enabled = False
                lbl_Entidade_Venda_Ordem.Enabled = False
                btn_Entidade_Venda_Ordem.Enabled = False
                lab_Entidade_Venda_Ordem.Enabled = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", ErrorIconAlignment.MiddleLeft)
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            ' Clicking a toolbar button sends the key mapped to Cd_Novo through SendKeys, wrapped
            ' in braces as SendKeys expects for named keys. A click therefore behaves exactly like
            ' pressing the shortcut. The other toolbar buttons below follow the same pattern with
            ' their own key codes.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        ' Nada pode Preceder a Esta Linha. Declarações Tem que vir Depois !!!!!!!!
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_ValorUnitarioSt_GotFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.GotFocus
        ComFocus(Me, txt_ValorUnitarioSt, "Valor Unitário St.", 0)
    End Sub
    Private Sub txt_ValorUnitarioSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorUnitarioSt.KeyPress
        ' The typed character is swapped for the code Numerosd returns for it, given the text
        ' already in the focused box. This is how non-numeric input is filtered here.
        e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_ValorUnitarioSt_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.LostFocus
        SemFocus(Me, txt_ValorUnitarioSt, 1)
    End Sub
    Private Sub txt_ValorUnitarioSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorUnitarioSt.Validating
        ' Any change to the ST unit value is pushed into the item's figures as soon as the box is
        ' left.
        AtualizarValorUnitarioSt()
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub
    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' Setting Handled blocks the keystroke even though KeyChar is still reassigned below. With
        ' no numeric product code, the price cannot be typed.
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If
        ' When discounts are calculated automatically and a percent discount is already set, the
        ' unit price is locked against typing.
        If X_Calcula_Desconto Then
            If txt_PrDesconto.Text > 0 Then
                e.Handled = True
            End If
        End If
        e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlUnitario.KeyDown
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If
            ' Pressing the search key in the price box opens the price-table lookup, but only
            ' after a product is chosen.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TabelaPreco_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        SemFocus(Me, txt_VlUnitario, 1)
    End Sub
    ''' <summary>
    ''' Recomputes everything that depends on the unit price. Promotional products that are
    ''' discounted below Vl_Unitario_Anterior take a separate path that ends early. Otherwise the
    ''' code runs the general discount-limit check, the minimum-price check, the foreign-currency
    ''' price update and the percent-discount value, in that order.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs)
        Try
            ' Leaves early when the box holds the same text as txt_DescCampo, so none of the
            ' recalculation runs.
            If txt_VlUnitario.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
            Call CalculaValorTotalItemValorMetragem()
            ' Clears any earlier approval so that only an approval given during this validation
            ' counts.
            X_Autorizou_Credito = False
            If X_Produto_Promocao Then
                'PROCURA O VALOR DO DESCONTO EM XX
                If CDbl(txt_VlUnitario.Text) < CDbl(Vl_Unitario_Anterior) Then
                    Dim Desconto_Recalculado As String
                    ' Worked example: a reference of 100 and a new price of 85 give ((100 − 85) /
                    ' 100) × 100 = 15. Format "Standard" then turns this into 15.00.
                    Desconto_Recalculado = ((Vl_Unitario_Anterior - txt_VlUnitario.Text) / Vl_Unitario_Anterior) * 100
                    If Not IsNumeric(Desconto_Recalculado) Then
                        Desconto_Recalculado = 0
                    End If
                    Desconto_Recalculado = Format(CDbl(Desconto_Recalculado), "Standard")
                    ' The payment form's promotional limit takes priority. The promotion's own
                    ' limit is consulted only when the payment form has none above zero. Exceeding
                    ' the limit that applies restores the reference price.
                    If CDbl(Pr_Maximo_Desconto_FrPagto_Produto_Promocao) > 0 Then
                        If Desconto_Recalculado > CDbl(Pr_Maximo_Desconto_FrPagto_Produto_Promocao) Then
                            MsgBox("O Valor do Desconto Informado para Produto em Promoção é Superior ao Máximo Configurado na Forma de Pagamento!" & vbCrLf & _
                            "Valor de Venda não pode ser Autorizado de Acordo com as Configurações." & vbCrLf & _
                           "% Máximo: " & Pr_Maximo_Desconto_FrPagto_Produto_Promocao & vbCrLf & "% Calculado: " & Desconto_Recalculado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_VlUnitario.Text = Vl_Unitario_Anterior
                        End If
                    Else
                        'SE A FORMA DE PAGAMENTO NÃO POSSUIR O PERCENTUAL DE DESCONTO CONFIGURADO, CONSULTA A PROMOÇÃO
                        If CDbl(Pr_Maximo_Desconto_Promocao) > 0 Then
                            If Desconto_Recalculado > CDbl(Pr_Maximo_Desconto_Promocao) Then
                                MsgBox("O Valor do Desconto Informado para Produto em Promoção é Superior ao Máximo Configurado na Promoção!" & vbCrLf & _
                                "Valor de Venda não pode ser Autorizado de Acordo com as Configurações." & vbCrLf & _
                               "% Máximo: " & Pr_Maximo_Desconto_Promocao & vbCrLf & "% Calculado: " & Desconto_Recalculado, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                txt_VlUnitario.Text = Vl_Unitario_Anterior
                            End If
                        End If
                    End If
                    ' After a possible revert this recalculates the shown percent, so a restored
                    ' price yields 0. Example: reference 100 and price 90 give 10%, and the
                    ' discount value is then 100 × 0.10 = 10.
                    lbl_PrDesconto_Automatico.Text = ((Vl_Unitario_Anterior - txt_VlUnitario.Text) / Vl_Unitario_Anterior) * 100
                    If (txt_VlUnitario.Text > 0) Then
                        lbl_VlDesconto_Automatico.Text = Vl_Unitario_Anterior * (CDbl(lbl_PrDesconto_Automatico.Text) / 100)
                    End If
                    Call Formata_Campos()
                    Call CalculaValorTotalItemValorMetragem()
                    ' The promotional path stops here, skipping the price-table, minimum-price,
                    ' currency and ST steps further down.
                    Exit Sub
                End If
            End If
            If X_Calcula_Desconto Then
                If Vl_Unitario_Anterior > 0 Then
                    ' Guarding on a positive reference price keeps the percentage division away
                    ' from a zero divisor.
                    lbl_PrDesconto_Automatico.Text = ((Vl_Unitario_Anterior - txt_VlUnitario.Text) / Vl_Unitario_Anterior) * 100
                    If (txt_VlUnitario.Text > 0) Then
                        lbl_VlDesconto_Automatico.Text = Vl_Unitario_Anterior * (CDbl(lbl_PrDesconto_Automatico.Text) / 100)
                    End If
                End If
                Call Formata_Campos()
                Call CalculaValorTotalItemValorMetragem()
                Dim Pr_Maximo_Desconto As String = ""
                ' Reads the maximum discount percent for the order's payment form. A missing or
                ' non-numeric result becomes 0, meaning no payment-form limit applies.
                If IsNumeric(frm_Pedidos.txt_FrPagto.Text) Then
                    Pr_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & frm_Pedidos.txt_FrPagto.Text, "", "")
                End If
                If Not IsNumeric(Pr_Maximo_Desconto) Then
                    Pr_Maximo_Desconto = 0
                End If
                ' The check runs when either the payment-form limit or the user limit is set. A
                ' positive user limit replaces the payment-form limit rather than adding to it.
                If (CDbl(Pr_Maximo_Desconto) > 0) Or (Pr_Maximo_Desconto_Usuario) Then
                    'Primeiro Verifica se o Usuário possui autorização Diferenciada  na Configuração do Usuário.
                    If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
                        If CDbl(lbl_PrDesconto_Automatico.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                            MsgBox("O Valor de Desconto Informado não Autorizado para a Usuário Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & Pr_Maximo_Desconto_Usuario, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ' frm_Chamou tells the authorization form which screen opened it. Its
                            ' answer is read back from X_Autorizou_Credito once it closes.
                            frm_Chamou = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito = False Then
                                ' Without approval the price, discount value and percent go back
                                ' to the reference state, and focus returns to the price box for a
                                ' new entry.
                                txt_VlUnitario.Text = Vl_Unitario_Anterior
                                lbl_VlDesconto_Automatico.Text = 0
                                lbl_PrDesconto_Automatico.Text = 0
                                txt_VlUnitario.Focus()
                                Call CalculaValorTotalItemValorMetragem()
                                Call Formata_Campos()
                                Exit Sub
                            End If
                        End If
                        'Senão Verifica autorização na Forma de Pagamento.
                    ElseIf (CDbl(lbl_PrDesconto_Automatico.Text) > CDbl(Pr_Maximo_Desconto)) Then
                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & "Percentual Máximo de Desconto Configurado: " & Pr_Maximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = False Then
                            txt_VlUnitario.Text = Vl_Unitario_Anterior
                            lbl_VlDesconto_Automatico.Text = 0
                            lbl_PrDesconto_Automatico.Text = 0
                            txt_VlUnitario.Focus()
                            Call CalculaValorTotalItemValorMetragem()
                            Call Formata_Campos()
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Copies the order's price table code into the label that the minimum-price check
            ' reads.
            If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text
            End If
            ' The Boolean result is not used here. The call's effect is the error icons and the
            ' reason box it shows or hides.
            Call Get_Valor_Minimo_Venda()
            ' Only items that already carry a foreign-currency price are converted again.
            If txt_VlUnitario_Moeda.Text > 0 Then
                Dim cdMoeda As Integer = IIf(Not IsNumeric(frm_Pedidos.txt_Moeda.Text), 0, frm_Pedidos.txt_Moeda.Text)
                If cdMoeda > 0 Then
                    ' Takes the most recent positive exchange rate for the order's currency.
                    ' Example: a price of 50 at a rate of 5 gives a currency price of 10.
                    Dim cotacao As Decimal = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {cdMoeda} ORDER BY DT_COTACAO DESC ", 1, False)
                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / cotacao
                Else
                    txt_VlUnitario_Moeda.Text = 1
                End If
            End If

            ' Derives the discount value from the percent and the new total. Example: a total of
            ' 200 at 5% gives 10. A zero total clears both discount fields.
            If txt_PrDesconto.Text > 0 Then
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
            End If
            ' The ST unit value is reset each time a price change is accepted.
            txt_ValorUnitarioSt.Text = "0"
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                               "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                              , Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when there is no product or the net unit price is at or above the minimum. It
    ''' also returns True when the price is below the minimum but approval was given and a reason
    ''' was typed. An exception also ends with the default False.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda() As Boolean
        Try
            Call Formata_Campos()
            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If
            ' Division binds before subtraction, so the value checked is unit price minus discount
            ' per unit. Example: a price of 10, a discount of 4 and a quantity of 2 give 10 − 2 =
            ' 8.
            If Verifica_Valor_Minimo(txt_Produto.Text, CStr(txt_VlUnitario.Text - txt_VlDesconto.Text / txt_NrQuantidade.Text), lbl_Tabela_Preco.Text, frm_Pedidos.txt_Carteira.Text, frm_Pedidos.txt_FrPagto.Text, False, 0, True) = False Then
                ' The suffix lets the authorization form tell a minimum-price request apart from a
                ' discount request.
                frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If X_Autorizou_Credito = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' Below the minimum, the reason box is shown and flagged while it is empty,
                ' whether or not approval was given.
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Informe o Motivo do Valor ser Abaixo do Mínimo Permitido.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                End If
                If txt_Motivo_VlUnitario.Visible = True Then
                    txt_Motivo_VlUnitario.Focus()
                End If
                ' The empty branch lets an approved price with a reason fall through to the shared
                ' reset and True. Any other combination returns False.
                If X_Autorizou_Credito = True And Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                Else
                    Return False
                End If
            Else
                ' At or above the minimum, any earlier reason and both error icons are cleared.
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Clears the approval so a later check cannot reuse it.
            X_Autorizou_Credito = False
            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Function

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub
    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        ' F5 in the quantity box opens the lot stock query.
        If (e.KeyCode = Keys.F5) Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If
        ' Items whose unit must be whole accept digits only through Numeros. Other items also
        ' allow a decimal part through Numerosd.
        If Not X_Unidade_Inteira Then
            e.KeyChar = Convert.ToChar(Numerosd(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' The same early exit as the price box when the text equals txt_DescCampo.
            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If
            Call Formata_Campos()
            ' A positive quantity clears the quantity error icon. Zero leaves any existing icon in
            ' place.
            If txt_NrQuantidade.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
            If X_Utiliza_Desconto_Quantidade = True Then
                ' The discount boxes themselves are passed in, not their text, so the
                ' quantity-discount routine can fill them for the current product, quantity and
                ' price.
                Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto, txt_PrDesconto, False)
            End If
            Call CalculaValorTotalItemValorMetragem()
            ' With a percent discount, the value is rebuilt from the new total. Example: a total
            ' of 300 at 2% gives 6. With no percent, or a zero total, both discount fields are
            ' zeroed.
            If txt_PrDesconto.Text > 0 Then
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
            Else
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
            End If
            ' The packaging check runs after the totals and discounts are settled, and the final
            ' formatting pass comes last.
            ValidaQuantidadeEmbalagem()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name() _
                            , Me.Name, Nothing)
        End Try
    End Sub
End Class
