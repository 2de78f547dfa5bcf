' Handles the wallet, payment-method, freight, date and observation fields of a counter quote
' form, and the checks made when the form closes. A wallet code is checked against the database
' with a client-side ADO recordset that retries on deadlock, then passed through the
' client-authorization check and the grid item recheck. A payment-method change always runs the
' same sequence, from the Validating handler or from the lookup button: validate the rules, delete
' the quote's existing payments, zero the discounts, then recompute the discount percentage. Both
' paths compare the field text with the shared txt_DescCampo and skip all work when the two match.
' Closing can be cancelled by a minimum-value check on the wallet, by the unsaved-record prompt,
' or by remaining error-provider errors.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Excecoes

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = (Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same lookup as the wallet button,
            ' passing the KeyEventArgs through as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' An empty code shows the required-field error but leaves e.Cancel unset, so focus can
            ' still leave the field.
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            ' Text equal to txt_DescCampo is treated as unchanged, so no query is run and the
            ' label is left as it is.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Carteira.Text) Then
                ' DoEvents lets the status-bar text repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()
                Dim TbPesquisa As New ADODB.Recordset
                TbPesquisa.ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount returns a real row count for
                ' the zero-row check below.
                TbPesquisa.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Comando As String
                ' With branch-filial validation enabled, ValidarFiliaisCarteira builds the query;
                ' otherwise only active wallets flagged for sales are matched by code.
                If validarFiliaisCarteiraPagamento Then
                    Comando = ValidarFiliaisCarteira(txt_Carteira.Text, False, True)
                Else
                    Comando = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If
                ' The open is retried for as long as Get_DeadLock returns True. Success or a False
                ' result ends the loop; if the recordset never opened, the RecordCount call below
                ' raises and the outer Catch reports it.
                Do
                    Try
                        TbPesquisa.Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Comando) Then
                            Exit Do
                        End If
                    End Try
                Loop
                Comando = ""
                ' No matching row cancels validation, which keeps focus in the wallet field until
                ' a valid code is entered.
                If TbPesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = TbPesquisa.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    ' When a numeric client is present, the label is overwritten with the result
                    ' of Get_Carteira_Autorizada, which also receives the wallet textbox itself.
                    If IsNumeric(txt_Cliente.Text) Then
                        lbl_Carteira.Text = Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, Me.txt_Cliente.Text)
                    End If
                End If
                TbPesquisa.Close()
                TbPesquisa = Nothing
                ' Items already in the grid are rechecked against the new wallet; with an empty
                ' grid the recheck is skipped.
                If dgv_Detalhamento.RowCount > 0 Then
                    Verificar_Itens_Autorizados_Carteira()
                End If
            Else
                ' Non-numeric text clears the description and shows the required error without
                ' cancelling, like the empty case.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try

            ' The wallet lookup needs a numeric client code, because the authorization check after
            ' it uses that code.
            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' frm_Nome tags the lookup with this form's name plus "_Carteira", which tells the
            ' shared search window which caller it serves.
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
            ' After the search window returns, the description is recomputed from whatever code is
            ' now in txt_Carteira.
            lbl_Carteira.Text = Get_Carteira_Autorizada(Me.txt_Carteira, Me.lbl_Carteira.Text, Me.txt_Cliente.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Uses the same Numeros replacement as the wallet field.
        e.KeyChar = (Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The steps run in a fixed order. A ValidarFormaPagamentoExcecao from the rule check stops the
    ''' sequence before any payment is deleted or any discount is reset. e.Cancel is never set, so
    ''' focus can leave even after a failure.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If


            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            ValidarRegrasFormaPagamento()
            ExcluirPagamentos()

            ' Assigning the integer 0 to Text stores "0"; Get_Verifica_Percentual_Desconto_FrPagto
            ' then recalculates the discount from these zeroed fields.
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)

        Catch exc As ValidarFormaPagamentoExcecao
            MsgBox(exc.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every payment recorded for the current quote as a receivable originating from a
    ''' quote. A quote without a code has nothing to delete.
    ''' </summary>
    Private Sub ExcluirPagamentos()

        If txt_Codigo.Text = "" Then
            Exit Sub
        End If

        ' Convert.ToInt32 throws on non-numeric text, and the caller's general Catch handles it.
        ' The service instance is kept in _lancamentoServico.
        _lancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
        _lancamentoServico.ExcluirTodosPagamentos()

    End Sub
    Private Sub ValidarRegrasFormaPagamento()

        Try
            ' X_Alterou_FrPgto is reset first and becomes True only when lbl_Cod holds a number,
            ' the text differs from txt_DescCampo and table-price updates are enabled. Because
            ' VB's And does not short-circuit, all three parts are always evaluated.
            X_Alterou_FrPgto = False
            If IsNumeric(lbl_Cod.Text) And (txt_FrPagto.Text <> txt_DescCampo) And X_Atualizar_Valores_Tabela_Preco Then
                X_Alterou_FrPgto = True
            End If
            ' Any earlier error icon is cleared before validating; if validation throws, the
            ' caller puts the required-field error back.
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim retornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()

            ' The validation result is kept in _validacaoFormaPagamento, and the lines below read
            ' their values from it.
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retornoValidacaoFormaPagamento)

            Nr_Metodo_Calculo_Indice_Forma_Pagamento = _validacaoFormaPagamento.FormaPagamento.MetodoIndiceVenda
            Pr_Indice_Forma_Pagamento = _validacaoFormaPagamento.FormaPagamento.PercentualIndiceVenda
            ' Any nonzero UtilizaDescontoFormaPagamento turns the value discount mode on.
            X_Usa_Desconto_Valor = If(_validacaoFormaPagamento.UtilizaDescontoFormaPagamento <> 0, True, False)
            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            txt_VlDesconto.Text = Format(CDbl(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
            ' The percentage is the value discount over the products total times 100. For example,
            ' a discount of 10,00 on products of 200,00 gives 5,00. A zero discount uses the
            ' literal "0,00", which has a comma decimal separator.
            txt_PrDesconto.Text = If(_validacaoFormaPagamento.Lancamento.ValorDesconto > 0, Format(CDbl(txt_VlDesconto.Text) / CDbl(ed_VlProdutos.Text) * 100, "Standard"), "0,00")

            ' The wallet is filled in only when the payment method carries a linked wallet code.
            If _validacaoFormaPagamento.FormaPagamento.CodigoCarteira.HasValue Then
                BuscarCarteiraPelaFormaPagamento(_validacaoFormaPagamento.FormaPagamento.CodigoCarteira.Value)
            End If

            HabilitarDescontoItem(_validacaoFormaPagamento.HabilitarDescontoItem)

        Catch e As Exception
            ' Rethrows the exception unchanged, so callers can still catch
            ' ValidarFormaPagamentoExcecao by type.
            Throw
        End Try
    End Sub
    Private Sub HabilitarDescontoItem(habilitar As Boolean)
        ' Both item-level discount fields are enabled or disabled together from the one validation
        ' flag.
        txt_VlDesconto_Item.Enabled = habilitar
        txt_PrDesconto_Item.Enabled = habilitar
    End Sub

    Private Sub BuscarCarteiraPelaFormaPagamento(codigoCarteira As Integer)
        Try
            Dim configuracao = _repositorioFaturamento.ObterConfiguracoesOrcamento(Codigo_Empresa, Codigo_Filial)
            ' Unless the quote configuration for this company and branch asks for wallet
            ' validation, the current wallet is left untouched.
            If configuracao.ValidarCarteiraFormaPagamento = False Then Exit Sub
            Dim carteira = _repositorioFinanceiro.ObterCarteira(codigoCarteira)
            txt_Carteira.Text = carteira.Codigo
            lbl_Carteira.Text = carteira.Descricao
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As ValidarCarteiraExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Atenção")
            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_Carteira.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try

            If Not IsNumeric(txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' The current text is saved because the search window may change both the field and
            ' txt_DescCampo.
            Dim txt_DescCampoTemp = txt_FrPagto.Text

            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            ' Resets txt_DescCampo to the pre-lookup text. The unchanged-text check in
            ' txt_FrPagto_Validating then compares against that value rather than any value set
            ' while the lookup was open.
            txt_DescCampo = txt_DescCampoTemp

            ' The payment sequence runs only when the lookup left a code in the field. A cancelled
            ' or empty lookup leaves discounts and payments as they were.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ExcluirPagamentos()
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            End If

        Catch exc As ValidarFormaPagamentoExcecao
            MsgBox(exc.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub frm_Orcamentos_Balcao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try

            ' The minimum-value check runs only when the grid has items, the user is not already
            ' authorized below the minimum, and the wallet code parses as a Long.
            If dgv_Detalhamento.RowCount > 0 Then
                Dim Cd_Carteira_Minimo As Long
                If Not autorizaValorInferiorMinimoCarteira AndAlso Long.TryParse(txt_Carteira.Text, Cd_Carteira_Minimo) Then
                    Dim Vl_Minimo_Or = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_ORCAMENTOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Cd_Carteira_Minimo.ToString(), "", "")
                    ' A non-numeric or zero minimum means no limit applies. For example, with a
                    ' minimum of 100 and products of 80, the user is asked to authorize; answering
                    ' No, or a refused authorization, cancels the close.
                    If IsNumeric(Vl_Minimo_Or) AndAlso Vl_Minimo_Or > 0 Then
                        If CDbl(ed_VlProdutos.Text) < Vl_Minimo_Or Then
                            If MsgBox("Valor Total do Orçamento é Inferior ao Mínimo Configurado para a Carteira Atual." & vbNewLine & "Verifique o Total do Orçamento!" & vbNewLine & "Deseja Efetuar Liberação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                frm_Chamou = Me.Name & "_Minimo_Carteira"
                                ' frm_Chamou identifies this caller to the credit-authorization
                                ' window, whose outcome is read from X_Autorizou_Credito.
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = False Then
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                End If

            End If

            ' The unsaved prompt appears only for users allowed to alter records and only while
            ' btn_Editar is disabled.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button. Yes saves through Gravar(0). No discards the
                    ' errors and disposes the form when the MDI parent is closing.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + vbYesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This runs even when no prompt was shown, and cancels the close if
                ' Verifica_ErrorProvider reports remaining errors.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete.GotFocus
        ComFocus(Me, txt_VlFrete, "Valor do Frete da Nota Fiscal.", 0)
    End Sub
    Private Sub txt_VlFrete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete.KeyPress
        ' e.Handled takes the result of Verifica_Itens, and the key is then replaced by the result
        ' of NumerosD, which also receives the active control's current text.
        e.Handled = Verifica_Itens()
        e.KeyChar = (Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text)))
    End Sub
    Private Sub txt_VlFrete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete.LostFocus
        SemFocus(Me, txt_VlFrete, 1)
    End Sub
    Private Sub txt_VlFrete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete.Validating
        Try

            ' An unchanged freight value skips Formata_Campos.
            If txt_VlFrete.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFrete_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete.TextChanged
        ' Every text change, including changes made by code, marks the values as changed.
        X_Alterou_Valores = True
    End Sub


    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = (Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date shows the required error without cancelling. Text made only of spaces
            ' passes both checks and is never formatted.
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEmissao.Text) <> "" Then
                ' Format_Data receives the textbox itself; a False result cancels validation and
                ' keeps focus in the field.
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_DtEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.GotFocus
        ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub
    Private Sub txt_DtEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.LostFocus
        SemFocus(Me, txt_DtEntrega, 1)
    End Sub
    Private Sub txt_DtEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = (Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))))
    End Sub
    Private Sub txt_DtEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            ' Follows the same rules as the emission date: empty text flags an error without
            ' cancelling, and only a failed Format_Data cancels.
            If txt_DtEntrega.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

End Class
