' Event handlers for the pre-sale header form. They check the customer, wallet, payment method,
' salesperson, issue date and notes fields, and fill each description label from the database or
' from a validation service. Lookups read ADODB recordsets over the shared CnBanco connection, and
' problems are shown through the main form's ErrorProvider. Search buttons store a caller key in
' Variaveis.frm_Nome before opening a shared lookup form, and the matching KeyDown handlers send
' the Variaveis.Cd_Campo_Pesq key to those buttons. Saving goes through Gravar(0). Opening the
' items form first makes sure lbl_Cod holds a numeric record code, then reloads the record through
' Variaveis.Codigo_Pesquisado and Localizar.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento.Item
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Interfaces

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Payment-method validation service called by ValidarRegrasFormaPagamento. It must be assigned
    ''' before that method runs, or the call fails with a null reference that the generic error
    ''' handler catches.
    ''' </summary>
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico

    ''' <summary>
    ''' The wallet can only be checked once the customer code is numeric. Only a numeric code with
    ''' no matching row sets e.Cancel and keeps focus here; the other failures flag the field and
    ''' let focus move on.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' With no valid customer, the wallet text is cleared so no wallet stays entered
            ' without a customer.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            ElseIf txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Reg As Recordset

                Reg = New Recordset
                Reg.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count that the
                ' not-found check below depends on.
                Reg.CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String

                ' Either query must return a DS_CARTEIRA column, because the found branch reads it
                ' by name. The inline query accepts only wallets flagged both sale-only and
                ' active.
                If validarFiliaisCarteiraPagamento Then
                    Sql = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, True)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                                "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 00, Reg, Sql)

                Sql = String.Empty

                If Reg.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Reg.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                    ' The label ends up holding whatever Get_Carteira_Autorizada returns for this
                    ' textbox, the description just read and the customer code, so that call has
                    ' the final say over the displayed text.
                    lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)
                End If

                ' The recordset is closed on both the found and not-found paths; an exception
                ' raised earlier skips this and goes to Trata_Erros.
                Reg.Close()
                Reg = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each keystroke passes through Numeros by character code, and its result, converted back
        ' to a Char, replaces the key actually typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Neither an empty field nor a rule violation sets e.Cancel, so focus always leaves.
    ''' Get_Verifica_Percentual_Desconto_FrPagto runs only when ValidarRegrasFormaPagamento returns
    ''' without throwing.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try

            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ValidarRegrasFormaPagamento()

            Call Get_Verifica_Percentual_Desconto_FrPagto(True)
        Catch validacao As ValidarFormaPagamentoExcecao
            ' Business-rule rejections arrive as ValidarFormaPagamentoExcecao and are shown as a
            ' message. The field is then flagged and its label emptied, so no description stays
            ' shown for a rejected code.
            MsgBox(validacao.Message, vbInformation, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears any earlier error on the field first, so a passing code leaves no stale icon. It
    ''' builds the request with PreencherObjetoValidarFormaPagamento, keeps the service result in
    ''' _validacaoFormaPagamento for the rest of the class, and copies the description and discount
    ''' value onto the form.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim retornoValidacao As RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()

            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retornoValidacao)

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao

            ' The "Standard" format uses thousands separators and two decimals in the current
            ' culture, for example 1234.5 shows as "1.234,50" under pt-BR.
            txt_VlDesconto.Text = Format(CDbl(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")

        Catch ex As Exception
            ' A bare Throw passes the exception up with its stack intact, so each caller's
            ' ValidarFormaPagamentoExcecao catch block still receives the typed exception.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Requires a numeric customer before opening the wallet lookup. The "_Carteira" suffix on
    ''' Variaveis.frm_Nome is the key the lookup form receives to identify this caller.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Variaveis.frm_Nome = Me.Name & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

            ' The authorisation check runs again right after Centra_Pesquisa returns, using
            ' whatever wallet text is then in place.
            lbl_Carteira.Text = Get_Carteira_Autorizada(txt_Carteira, lbl_Carteira.Text, txt_Cliente.Text)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            ' Rules are applied only when the lookup left a code in the field, so closing the
            ' lookup with the field empty does nothing further.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
            End If
        Catch validacao As ValidarFormaPagamentoExcecao
            MsgBox(validacao.Message, vbInformation, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users whose TbPermissoes X_Alterar flag is True get any check on close; everyone else
    ''' closes freely. A disabled btn_Editar triggers the save prompt.
    ''' </summary>
    Private Sub frm_Pre_Venda_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and returns early, so the ErrorProvider
                            ' check below is skipped.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' On No, the form is disposed only when the MDI parent is closing;
                            ' otherwise the normal close continues.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' This assignment runs after every Yes or No branch and overwrites e.Cancel.
                ' Closing stays blocked while Verifica_ErrorProvider returns True, even after a
                ' save.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The configured search key acts like clicking the lookup button beside the field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Aborts when Set_Registro_Bloqueado returns True. An unsaved record, meaning lbl_Cod is not
    ''' numeric, is saved first, and the handler stops if Gravar still leaves no code. For a saved
    ''' record with edits pending, the user is asked whether to save.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
            End If
            ' After the items form, the current code is placed in Variaveis.Codigo_Pesquisado and
            ' Localizar reloads the header record.
            Call Centra_Detalhamento(frm_Pre_Venda_Itens, 0)

            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is flagged without setting e.Cancel. Any other text, including spaces only,
    ''' goes to Format_Data, and a False result keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try

            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then e.Cancel = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try

            ' Key combinations with Ctrl are ignored here, so Ctrl+Enter gets none of the save
            ' handling below.
            If e.Modifiers = Keys.Control Then Exit Sub

            If e.KeyCode = Keys.Return Then
                ' Suppressing the key keeps Enter from reaching the textbox as typed input.
                e.SuppressKeyPress = True

                ' Same save flow as the items button, except that the prompt defaults to No and a
                ' linked fiscal receipt blocks the save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)

                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    If TbPermissoes("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                If IsNumeric(lbl_Cod.Text) Then

                                    Dim _cupomFiscal As String = ""

                                    ' Looks up NR_CUPOM_FISCAL in TBL_PDV for this pre-sale; a
                                    ' numeric result means a receipt is already linked to it.
                                    _cupomFiscal = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")

                                    If IsNumeric(_cupomFiscal) Then
                                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine &
                                           "Cupom Fiscal Nr.: " & _cupomFiscal, vbExclamation + vbOKOnly, My.Application.Info.Title)

                                        ' Reloading through Localizar replaces the on-screen edits
                                        ' with the stored record, and the handler then exits
                                        ' without calling Gravar.
                                        If IsNumeric(lbl_Cod.Text) Then
                                            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                                            Call Localizar()
                                        End If

                                        Exit Sub
                                    End If
                                End If


                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If

                ' The items prompt appears only while btn_Salvar is disabled. Answering Yes calls
                ' the items handler, which runs its own lock and save checks again.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        ' Runs before the Try block on every validation, including empty text, so an exception
        ' raised here is not caught by this handler.
        ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor, toolTipParaLabel)

        Try
            If txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
                Exit Sub
            ElseIf txt_Vendedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Reset before the lookup, so an empty, non-numeric or unmatched code leaves
            ' Cd_Almoxarifado empty. It is filled only from a numeric CD_ALMOXARIFADO on the
            ' matched row.
            Cd_Almoxarifado = ""

            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Reg As Recordset
                Dim Sql As String

                Reg = New Recordset
                Reg.ActiveConnection = CnBanco
                Reg.CursorLocation = CursorLocationEnum.adUseClient

                ' The salesperson must have X_VENDEDOR set and either no DS_FILIAIS_ACESSO or a
                ' semicolon list containing the current branch: the whole value, the first item, a
                ' middle item or the last item. With branch 3, "1;3;5" matches the middle pattern,
                ' while "13;4" matches none of the patterns. Get_Filtro_Entidade_Filial appends
                ' any further filter.
                Sql = "SELECT CD_ALMOXARIFADO, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 00, Reg, Sql)
                Sql = String.Empty

                If Reg.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Only an unknown code holds focus here; an empty or non-numeric code just
                    ' flags the field.
                    e.Cancel = True
                Else

                    lbl_Vendedor.Text = Reg.Fields("DS_ENTIDADE").Value
                    If IsNumeric(Reg("CD_ALMOXARIFADO").Value) Then Cd_Almoxarifado = Reg("CD_ALMOXARIFADO").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                End If

                Reg.Close()
                Reg = Nothing

            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix identifies this caller to the entity lookup, whose title is
            ' set before it opens. Get_Dados_Vendedor runs once Centra_Pesquisa returns.
            Variaveis.frm_Nome = Me.Name & "_Vendedor"

            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

            Call Get_Dados_Vendedor()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The customer field filters keys with Letras and a True flag instead of Numeros, and the
        ' returned character replaces the key typed.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
