' Handles the field events and detail buttons of the quote form. It looks up and validates the
' payment method, looks up the branch in TBL_EMPRESAS_FILIAIS, checks the issue and delivery dates
' and formats the freight values. It also asks to save on close, and saves the quote before
' opening the items, services or payments window. The shared field txt_DescCampo holds a field's
' previous value, so handlers can skip a value that has not changed. Each detail button follows
' the same order: check the lock, make sure the record has a numeric code, open the window, then
' recompute or reload the quote.
Imports System.Math
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.TipoFrete
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.DataBase
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports TalsaRo = Mivorio.Empresarial.TalsaRo

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region " Forma de Pagamento "

    ''' <summary>
    ''' Reached from txt_FrPagto_KeyDown when the search key is pressed. The code typed before the
    ''' search is kept in nome and then stored in txt_DescCampo, because the search form may
    ''' overwrite txt_FrPagto.Text. ValidarRegrasFormaPagamento then compares the two values to see
    ''' whether the payment method really changed.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs)
        Try
            ' A numeric client code is required, since the payment-method validation and discount
            ' rules depend on the client; without it nothing is searched.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Dim nome = txt_FrPagto.Text

            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            txt_DescCampo = nome
            ' If the search leaves the payment code empty, nothing is validated and existing
            ' payments and discounts stay as they were.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ' Existing payments are deleted and the discount is zeroed only when the code
                ' differs from the previous one, so a code put back by the validation keeps them.
                If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
                ExcluirPagamentos()
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                ' The discount percentage allowed by the new payment method is checked only after
                ' both discount fields have been reset to zero.
                Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            End If

        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, MsgBoxStyle.Information, "Mivorio Empresarial")
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Me.lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works out whether the payment method changed on a saved quote and loads that method's index
    ''' and discount data into the form. It then decides whether installments may be recalculated.
    ''' Any exception is rethrown to btn_FrPagto_Click, which reports it.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            _alterouFormaPagamento = False

            ' The flag is set only when all three hold: the quote has a numeric code, the code
            ' differs from the pre-search value, and price-table values are to be updated. The
            ' plain And operator evaluates every operand.
            If IsNumeric(lbl_Cod.Text) And Not (txt_FrPagto.Text = txt_DescCampo) And X_Atualizar_Valores_Tabela_Preco Then
                _alterouFormaPagamento = True
            End If

            ' Clears any earlier error icon first, so a failed validation below is the only one
            ' shown.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            Dim modelo = PreencherObjetoValidarFormaPagamento()

            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(modelo)

            ' The index calculation method and percentage are kept in form fields for use outside
            ' this method.
            _numeroMetodoCalculoIndiceFormaPagamento = _validacaoFormaPagamento.FormaPagamento.MetodoIndiceVenda
            _percentualIndiceFormaPagamento = _validacaoFormaPagamento.FormaPagamento.PercentualIndiceVenda

            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            X_Usa_Desconto_Valor = CType(_validacaoFormaPagamento.UtilizaDescontoFormaPagamento, Boolean)
            txt_VlDesconto.Text = Format(_validacaoFormaPagamento.Lancamento.ValorDesconto, "Standard")
            ' The percentage is the discount value over the product total times 100. For example,
            ' 50,00 off products of 1000,00 gives 5,00. With no discount, "0,00" is written
            ' directly. The text fields are converted implicitly using the current culture, and
            ' the comma decimal in the literal follows that culture.
            txt_PrDesconto.Text = If(_validacaoFormaPagamento.Lancamento.ValorDesconto > 0, Format((txt_VlDesconto.Text / ed_VlProdutos.Text) * 100, "Standard"), "0,00")

            Dim sqlCount = String.Format("SELECT COUNT(*) FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0}", lbl_Cod.Text)

            Dim countItens = retornarValorConsulta(Of Integer)(sqlCount, 0, False)

            ' When the quote has no items, the count is 0 and recalcularParcelas is left
            ' untouched.
            If countItens > 0 Then
                ' On a real change to a saved quote, the validation result may force
                ' recalculation. Otherwise the user is asked, with No as the default button.
                If (txt_DescCampo <> txt_FrPagto.Text) AndAlso IsNumeric(txt_Codigo.Text) Then
                    recalcularParcelas = _validacaoFormaPagamento.RecalcularParcelas

                    If Not recalcularParcelas Then recalcularParcelas = MsgBox("Parcelas serão recalculadas, confirmar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes
                End If

                ' If recalculation was refused on a quote with a numeric code, the old payment
                ' code is restored. btn_FrPagto_Click then sees it equal to txt_DescCampo and
                ' exits without deleting payments. When the code did not change, the value of
                ' recalcularParcelas from earlier is what gets tested here.
                If Not recalcularParcelas AndAlso IsNumeric(txt_Codigo.Text) Then
                    txt_FrPagto.Text = txt_DescCampo
                    Exit Sub
                Else
                    ' Every other case with items, including a quote without a numeric txt_Codigo,
                    ' forces recalculation on.
                    recalcularParcelas = True
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Filial "

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character goes through Numeros and is replaced by the character code it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty or non-numeric branch shows an error but does not cancel, so focus can still leave.
    ''' Only a numeric code that is not found cancels and keeps focus in the field. A value equal to
    ''' txt_DescCampo skips the lookup.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs)
        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            ElseIf ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(ed_Filial.Text) Then
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim rc As New Recordset
                With rc
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount report the real number of rows;
                    ' a server-side forward-only cursor would return -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The lookup is limited to branches of the current company (Codigo_Empresa).
                    ' The code text was checked as numeric before being concatenated.
                    Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rc = Nothing
                End With
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search with frm_Nome set to this form's name.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Data Emissao "

    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date only shows an error. A date rejected by Format_Data cancels and keeps focus.
    ''' Whitespace-only text is neither "" nor non-blank after Trim, so it skips both branches and
    ''' goes straight to the issue/delivery comparison.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The currency quote is refreshed only when the issue and delivery dates pass
            ' ValidarDataEntrega.
            If Not ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega) Then
                Exit Sub
            End If

            Call Get_Cotacao_Moeda()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Data Entrega "

    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Saída.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same checks as the issue date, except the result of ValidarDataEntrega is ignored and no
    ''' currency quote is fetched.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If txt_DtEntrega.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            Call ValidarDataEntrega(txt_DtEmissao, txt_DtEntrega)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The prompt runs only for users whose X_Alterar permission is true. A disabled btn_Editar is
    ''' treated as an edit in progress.
    ''' </summary>
    Private Sub frm_Orcamentos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error-provider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No discards the edit. The form is disposed directly only
                            ' when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                    End Select
                End If
                ' This assignment overrides the earlier outcome: whatever Verifica_ErrorProvider
                ' returns decides whether closing is blocked, including after a Yes save.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", 0)
    End Sub

    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' When Verifica_Itens returns True the key is suppressed. The character is then filtered
        ' by NumerosD against the active control's current text.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
    End Sub

    Private Sub txt_VlFrete_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            ' An unchanged value skips reformatting the form's values.
            If txt_VlFrete_NF.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorFreteFOB_GotFocus(sender As Object, e As EventArgs) Handles txtValorFreteFOB.GotFocus
        Call ComFocus(Me, txtValorFreteFOB, "Valor do Frete FOB.", 0)
    End Sub

    Private Sub txtValorFreteFOB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorFreteFOB.KeyPress
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtValorFreteFOB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorFreteFOB.LostFocus
        Call SemFocus(Me, txtValorFreteFOB, 1)
    End Sub

    Private Sub txtValorFreteFOB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtValorFreteFOB.Validating
        Try
            If txtValorFreteFOB.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The configured search key acts like clicking the payment-method search button.
            If Cd_Campo_Pesq = e.KeyCode Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If Cd_Campo_Pesq = e.KeyCode Then
                Call btn_Transportador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Payments need a saved quote. An unsaved one is saved first, and the method stops if it still
    ''' has no numeric code. A saved quote being edited is offered a save before the payments window
    ''' opens.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btnFormasMultiplasPagamento.Click
        Try
            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Return
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Chamou = Me.Name

            ' The payments view model receives the company, branch, quote code and user. By this
            ' point lbl_Cod.Text is numeric, so CInt does not fail on it.
            Dim pagamentos As New PagamentosViewModel(OrigemPagamento.Orcamento, CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(lbl_Cod.Text), CInt(Codigo_Usuario), RepositorioBaseEmpresarial.ObterInstancia, True)

            Call IntegracaoWindowsForms.ChamarTela(Of PagamentosViewModel)(frm_Principal.boot, pagamentos, "Integração ecommerce")
            ' After the payments window closes, the quote is reloaded through Codigo_Pesquisado
            ' and Localizar, so the form shows whatever that window changed.
            Codigo_Pesquisado = CLng(txt_Codigo.Text)

            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the header classification check and the same save guard as the payments button before
    ''' opening the items window. When X_Bloquear_Janela_Orcamento is set, it then enforces the
    ''' payment method's maximum discount on each item.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs)
        Try
            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) Then Exit Sub

            Call ValidaAlteraçãoClassificacaoCabecalho(txt_Cliente.Text, txtUltimaClassificacao.Text)

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Call Centra_Detalhamento(frm_Orcamentos_Itens, 1)
            If X_Bloquear_Janela_Orcamento Then
                Call Carrega_Totais_NF()
                Dim val As String = ""
                ' Conversion.Val turns a non-numeric or empty payment code into 0 for the lookup.
                ' A missing or non-numeric maximum discount is treated as 0, which skips the
                ' check.
                val = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Conversion.Val(txt_FrPagto.Text), "", "")
                If Not IsNumeric(val) Then val = 0
                If val > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando % Itens Requisição."
                    Application.DoEvents()
                    ' The decimal comma is replaced for the SQL literal. For example, a maximum of
                    ' 10,5 becomes PR_DESCONTO > 10.5, counting this quote's items above it.
                    Dim cont As Long = Busca_Count("TBL_ORCAMENTOS_ITENS", "PR_DESCONTO > " & Replace(CDbl(val), ",", ".") & " AND CD_ORCAMENTO = " & lbl_Cod.Text)
                    ' The block only applies when no authorizing user is recorded yet.
                    If Trim(lbl_UsuarioAutorizou_Credito.Text) = "" AndAlso cont > 0 Then
                        Call MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual!" & vbCrLf & "Valor Máximo de Desconto Configurado: " & val, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Call MsgBox("JANELA ATUAL SERÁ BLOQUEADA! AGUARDE AUTORIZAÇÃO...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        frm_Chamou = Me.Name & "_Desconto"
                        Call Centra_Pesquisa_Sem_Maximizar(frm_Aguardando_Autorizacao)
                        ' Without authorization, the header discount is zeroed and totals are
                        ' recomputed. The method exits before reloading and before GravarMD5.
                        If X_Autorizou_Credito = False Then
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            txt_VlDesconto.Focus()
                            Call Carrega_Totais_NF()
                            Call Formata_Campos()
                            Exit Sub
                        Else
                            ' After authorization, the recordset is requeried so the authorizing
                            ' user saved elsewhere can be shown.
                            TbOrcamentos.Requery()
                            lbl_UsuarioAutorizou_Credito.Text = TbOrcamentos.Fields("DS_USUARIO_AUTORIZOU").Value
                        End If
                    End If
                End If
            End If
            ' Reloads the quote by its internal code and records the MD5 for this quote row in
            ' TBL_ORCAMENTOS.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Carrega_Totais_NF()
            Call Localizar()
            Call GravarMD5($"CD_ORCAMENTO = {lbl_Cod.Text}", "TBL_ORCAMENTOS", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same lock check and save guard as the items button, then recomputes the totals
    ''' after the services window closes.
    ''' </summary>
    Private Sub btn_Detalhamento_Servicos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servicos.Click
        Try
            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) Then Exit Sub
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            Call Centra_Detalhamento(frm_Orcamentos_Servicos, 1)
            Call Carrega_Totais_NF()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Atencao_GotFocus(sender As Object, e As EventArgs) Handles txt_Atencao.GotFocus
        Call ComFocus(Me, txt_Atencao, "Atenção à.", 0)
    End Sub

    Private Sub txt_Atencao_LostFocus(sender As Object, e As EventArgs) Handles txt_Atencao.LostFocus
        Call SemFocus(Me, txt_Atencao, 1)
    End Sub

    Private Sub txt_Cliente_Digitado_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente_Digitado.GotFocus
        Call ComFocus(Me, txt_Cliente_Digitado, "Nome do Cliente.", 0)
    End Sub
End Class
