' Handles the input fields of the service-order form: per-field focus hints, keystroke filtering,
' lookup shortcuts and validation against the database or the billing services. Code fields such
' as brand, model and order number are checked by querying the open ADODB connection `CnBanco`,
' with the status bar updated around each query. The payment-method field goes through the billing
' layer: `ValidarRegrasFormaPagamento` checks the method and fills the description and discount
' fields, `ExcluirPagamentos` then clears the order's existing payments, and the discount is
' recalculated. Search buttons first set the shared `frm_Nome`, or `frm_Chamou`, and then open a
' shared search or detail form, so that value must be set before the call. Errors go either to
' `frm_Principal.ErrorProvider` beside the field or to `Trata_Erros` with the handler's name
' attached.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Excecoes

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Entities"

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is wired to the event elsewhere. An empty
    ''' code shows the error icon but leaves e.Cancel unset, so focus may still leave the field.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' When the field still holds txt_DescCampo, nothing is validated and existing payments
            ' are kept.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            ' Validation runs before the payments are deleted. If it throws
            ' ValidarFormaPagamentoExcecao, ExcluirPagamentos is never reached and the order's
            ' current payments stay as they were.
            ValidarRegrasFormaPagamento()
            ExcluirPagamentos()
            ' These resets come after ValidarRegrasFormaPagamento, so the discount values it just
            ' wrote are replaced by 0 before Get_Verifica_Percentual_Desconto_FrPagto runs.
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
        Catch ex As ValidarFormaPagamentoExcecao
            ' A business-rule rejection is shown as an information box, not through Trata_Erros.
            ' The label is blanked so no description stays beside a rejected code.
            MsgBox(ex.Message, vbInformation, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing for an order that has no code yet. Otherwise it replaces the form field
    ''' `_lancamentoServico` with a new receivable payment service for this order and deletes every
    ''' payment held by that service. Convert.ToInt32 throws if txt_Codigo holds non-numeric text.
    ''' </summary>
    Private Sub ExcluirPagamentos()
        If txt_Codigo.Text <> "" Then
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.LancamentoOrdemServico, TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))
            _lancamentoServico.ExcluirTodosPagamentos()
        End If
    End Sub

    ''' <summary>
    ''' Clears the field's error icon first, then builds the validation input with
    ''' PreencherObjetoValidarFormaPagamento. It keeps the result in `_validacaoFormaPagamento` and
    ''' copies the method description and the order's discount value into the form. Exceptions are
    ''' rethrown unchanged so each caller's ValidarFormaPagamentoExcecao handler can catch them.
    ''' </summary>
    Private Sub ValidarRegrasFormaPagamento()
        Try
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Dim retorno As RetornoValidacaoFormaPagamento = PreencherObjetoValidarFormaPagamento()
            _validacaoFormaPagamento = _lancamentoValidacoes.ValidarFormaPagamentoLancamento(retorno)
            lbl_FrPagto.Text = _validacaoFormaPagamento.FormaPagamento.Descricao
            txt_VlDesconto.Text = Format(CDbl(_validacaoFormaPagamento.Lancamento.ValorDesconto), "Standard")
            ' The percentage is worked out from the value just formatted into txt_VlDesconto,
            ' divided by ed_VlTotalNF. For example, a discount of 10 on a total of 200 gives 10 /
            ' 200 * 100 = 5, shown with the "Standard" format. With no discount the literal "0,00"
            ' is used and no division happens.
            txt_PrDesconto.Text = If(_validacaoFormaPagamento.Lancamento.ValorDesconto > 0, Format(CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotalNF.Text) * 100, "Standard"), "0,00")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The suffix tells the shared search form which field requested it. It must be set
            ' before Centra_Pesquisa opens the form.
            frm_Nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            ' Only when the lookup left a code in the field does it run the same sequence as the
            ' Validating handler: validate, delete payments, reset the discount, recalculate.
            If Not String.IsNullOrEmpty(txt_FrPagto.Text) Then
                ValidarRegrasFormaPagamento()
                ExcluirPagamentos()
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Get_Verifica_Percentual_Desconto_FrPagto(False, True, 1)
            End If
        Catch ex As ValidarFormaPagamentoExcecao
            MsgBox(ex.Message, vbInformation, "Mivorio Empresarial")
            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_FrPagto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub
    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' The typed character goes through Numeros as an integer code, and the value it returns
        ' replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' The search key (Cd_Campo_Pesq) opens the same lookup as the brand search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' Skips validation while the field shows txt_DescCampo.
            If txt_Marca.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric input, including an empty field, is not looked up. It clears the
            ' description label and the error icon and lets focus leave.
            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                ' Lets the status bar repaint before the blocking query runs.
                Application.DoEvents()
                Dim Rst_PesqLinkado As New ADODB.Recordset
                With Rst_PesqLinkado
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only active brands (X_ATIVO = 1) are accepted, so the code of an inactive
                    ' brand is treated as not found.
                    Dim Conta_Sql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_PesqLinkado, Conta_Sql)
                    Conta_Sql = ""
                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus on
                    ' the field until it is corrected or cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reads the description from the first row of the client-side recordset.
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_PesqLinkado = Nothing
                ' The status bar is reset only on the numeric path, which is the only path that
                ' changes it.
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try
            frm_Nome = Name & "_Marca"
            ' Opens the shared search with the brand form as its source, after frm_Nome has marked
            ' the brand field as the requester.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modelo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.GotFocus
        ComFocus(Me, txt_Modelo, "Código do Modelo.", 1)
    End Sub

    Private Sub txt_Modelo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Modelo.LostFocus
        SemFocus(Me, txt_Modelo, 1)
    End Sub
    Private Sub txt_Modelo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Modelo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Modelo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Modelo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Modelo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Modelo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo.Validating
        Try
            ' Follows the same pattern as txt_Marca_Validating. Unlike the brand query, this one
            ' has no X_ATIVO filter, so any model code in TBL_MATERIAIS_MODELO is accepted.
            If txt_Modelo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Modelo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."
                Application.DoEvents()
                Dim Rst_PesqLinkado As New ADODB.Recordset
                With Rst_PesqLinkado
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Conta_Sql = "SELECT DS_MODELO FROM DBO.TBL_MATERIAIS_MODELO WHERE CD_MODELO = " & txt_Modelo.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_PesqLinkado, Conta_Sql)
                    Conta_Sql = ""
                    ' An empty result shows the error icon and cancels validation to hold focus. A
                    ' hit fills lbl_Modelo from DS_MODELO.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Modelo.Text = .Fields("DS_MODELO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_PesqLinkado = Nothing
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Modelo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Modelo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modelo.Click
        Try
            ' Marks the model field as the requester before the shared search form opens.
            frm_Nome = Name & "_Modelo"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Modelo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


    Private Sub cmb_Enviar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Enviar.GotFocus
        ' Passes 0 as the last ComFocus argument, as txt_Codigo does, where the other fields pass
        ' 1.
        ComFocus(Me, cmb_Enviar, "Enviar Orçamento.", 0)
    End Sub

    Private Sub cmb_Enviar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Enviar.LostFocus
        SemFocus(Me, cmb_Enviar, 1)
    End Sub


    Private Sub txt_NrSerie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrSerie.GotFocus
        ComFocus(Me, txt_NrSerie, "Código/Número de Série.", 1)
    End Sub

    Private Sub txt_NrSerie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrSerie.LostFocus
        SemFocus(Me, txt_NrSerie, 1)
    End Sub

    Private Sub txt_NrSerie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrSerie.KeyPress
        ' Serial-number keystrokes go through Letras with False, as the contact, plate and Renavam
        ' fields do.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrTelefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrTelefone.GotFocus
        ComFocus(Me, txt_NrTelefone, "Número de Telefone para Contato.", 1)
    End Sub

    Private Sub txt_NrTelefone_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrTelefone.LostFocus
        SemFocus(Me, txt_NrTelefone, 1)
    End Sub

    Private Sub txt_NrTelefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrTelefone.KeyPress
        ' Only the key goes through Numeros; the hyphen is added later by the Validating handler.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrTelefone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrTelefone.Validating
        Try
            ' Skipped while the field shows txt_DescCampo. An empty field only clears the error
            ' icon.
            If txt_NrTelefone.Text = txt_DescCampo Then Exit Sub
            If Len(txt_NrTelefone.Text) > 0 Then
                ' Hyphens are removed first so the length checks count characters without
                ' separators. For example, "1234-5678" becomes "12345678" before it is measured.
                txt_NrTelefone.Text = Replace(txt_NrTelefone.Text, "-", "")
                ' Fewer than 8 characters is rejected and e.Cancel holds focus in the field.
                If Len(txt_NrTelefone.Text) < 8 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrTelefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Eight characters are split 4 + 4. For example, "12345678" becomes
                    ' "1234-5678".
                    If Len(txt_NrTelefone.Text) = 8 Then
                        txt_NrTelefone.Text = (Mid(txt_NrTelefone.Text, 1, 4) & "-" & Mid(txt_NrTelefone.Text, 5, 8))
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Eleven characters are split 4 + 7. For example, "12345678901" becomes
                    ' "1234-5678901". Lengths 9 and 10, and more than 11, are left without a
                    ' hyphen and the error icon is not cleared for them.
                    If Len(txt_NrTelefone.Text) = 11 Then
                        txt_NrTelefone.Text = (Mid(txt_NrTelefone.Text, 1, 4) & "-" & Mid(txt_NrTelefone.Text, 5, 11))
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrTelefone, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.GotFocus
        ComFocus(Me, txt_Contato, "Nome para Contato.", 1)
    End Sub

    Private Sub txt_Contato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contato.LostFocus
        SemFocus(Me, txt_Contato, 1)
    End Sub

    Private Sub txt_Contato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contato.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Contato_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Contato.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key runs btn_Contato_Click, the same action as the contact button.
                btn_Contato_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Although named as a label, this control takes focus and keystrokes like a text field and is
    ''' filtered with Letras.
    ''' </summary>
    Private Sub lbl_Equipamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Equipamento.GotFocus
        ComFocus(Me, lbl_Equipamento, "Nome do Equipamento.", 1)
    End Sub

    Private Sub lbl_Equipamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Equipamento.LostFocus
        SemFocus(Me, lbl_Equipamento, 1)
    End Sub

    Private Sub lbl_Equipamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbl_Equipamento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub lbl_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Cliente.GotFocus
        ' The focus hint is applied to txt_Cliente_Digitado, not to lbl_Cliente, even though the
        ' event comes from lbl_Cliente.
        ComFocus(Me, txt_Cliente_Digitado, "Nome do Cliente.", 1)
    End Sub

    Private Sub lbl_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Cliente.LostFocus
        ' Matches the GotFocus handler by also passing txt_Cliente_Digitado.
        SemFocus(Me, txt_Cliente_Digitado, 1)
    End Sub

    Private Sub lbl_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbl_Cliente.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The order-code field takes keys through Numeros, because it accepts either the order
        ' number or a value that is passed to Funcoes.EAN13 for the barcode match.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Looks up an order by number or barcode and loads it with Localizar. When nothing matches,
    ''' the form is reset with Novo(0). The code is used only for searching, as the not-found
    ''' message says.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            Dim filial As String
            ' Unlike the other fields, this compares against the trimmed txt_DescCampo.
            If txt_Codigo.Text = Trim(txt_DescCampo) Then Exit Sub

            ' Non-numeric text runs no query and only sets the status to "Pronto.".
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Rst_Pesquisa As New ADODB.Recordset
                Dim Conta_Sql As String

                ' The status filter is wrapped as " AND (...)" only when it is non-blank. An empty
                ' filter adds nothing, so orders in any status match.
                Dim _ordemStatusFiltro = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()
                If Trim(_ordemStatusFiltro) <> "" Then
                    _ordemStatusFiltro = " AND (" & _ordemStatusFiltro & ")"
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With Rst_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A user code of 0 searches every company and branch. Any other user is
                    ' limited to Codigo_Empresa, and also to Codigo_Filial unless the user is an
                    ' administrator.
                    If Codigo_Usuario = 0 Then
                        Conta_Sql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE ((CD_ORDEM = " & txt_Codigo.Text & ") OR (CD_ORDEM_CODBARRA = '" & Funcoes.EAN13(txt_Codigo.Text) & "')) " & _ordemStatusFiltro
                    Else
                        ' Integer.Parse(Codigo_Usuario) throws if the stored code is not an
                        ' integer string, and Trata_Erros then reports the error.
                        Dim usuario = New UsuarioRepositorio(Repositorio).ObterUsuario(Integer.Parse(Codigo_Usuario))
                        filial = String.Format("AND (CD_FILIAL = {0})", Codigo_Filial)

                        ' For order 123, company 1, branch 2 and a non-admin user, the query
                        ' becomes "... WHERE ((CD_ORDEM = 123) OR (CD_ORDEM_CODBARRA = '<EAN13 of
                        ' 123>')) AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2)" followed by the status
                        ' filter. For an administrator, {3} is "" and the branch condition is
                        ' dropped.
                        Conta_Sql = String.Format("SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE ((CD_ORDEM = {0}) OR (CD_ORDEM_CODBARRA = '{1}')) AND (CD_EMPRESA = {2}) {3}",
                                                     txt_Codigo.Text, Funcoes.EAN13(txt_Codigo.Text), Codigo_Empresa, If(usuario.Administrador, "", filial)) & _ordemStatusFiltro

                    End If

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisa, Conta_Sql)
                    Conta_Sql = ""
                    ' If several rows match, for example a number that equals another order's
                    ' barcode, only the first row's CD_ORDEM is used. It is stored in
                    ' Codigo_Pesquisado, which Localizar is then called to load.
                    If (.RecordCount <> 0) Then
                        Codigo_Pesquisado = CDec(.Fields("CD_ORDEM").Value)
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Focus is set before the field is cleared and Novo(0) runs, and only when
                        ' the field is enabled, since focusing a disabled control has no effect.
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If
                    .Close()
                End With
                Rst_Pesquisa = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is opened only when an order code is present. frm_Nome is set to the
        ' bare form name, with no suffix, so the log form can identify this form.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        ' Checks lbl_Cod rather than txt_Codigo and sets frm_Chamou, not frm_Nome, before opening
        ' the cost-breakdown detail form.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Name
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub

    Private Sub txt_Ano_Fabricacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Fabricacao.GotFocus
        ComFocus(Me, txt_Ano_Fabricacao, "Ano de Fabricação.", 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Fabricacao.LostFocus
        SemFocus(Me, txt_Ano_Fabricacao, 1)
    End Sub

    Private Sub txt_Ano_Fabricacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Fabricacao.KeyPress
        ' The manufacturing year is filtered through Numeros like the other numeric codes. No
        ' length or range check is done here.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ano_Modelo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Modelo.GotFocus
        ComFocus(Me, txt_Ano_Modelo, "Ano Modelo Fabricação.", 1)
    End Sub

    Private Sub txt_Ano_Modelo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ano_Modelo.LostFocus
        SemFocus(Me, txt_Ano_Modelo, 1)
    End Sub

    Private Sub txt_Ano_Modelo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ano_Modelo.KeyPress
        ' The model year accepts keys the same way as the manufacturing year.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrPlaca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPlaca.GotFocus
        ComFocus(Me, txt_NrPlaca, "Número da Placa.", 1)
    End Sub

    Private Sub txt_NrPlaca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPlaca.LostFocus
        SemFocus(Me, txt_NrPlaca, 1)
    End Sub

    Private Sub txt_NrPlaca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPlaca.KeyPress
        ' Plate keystrokes go through Letras with False, so plates are filtered differently from
        ' the numeric year fields.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrRenavam_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRenavam.GotFocus
        ComFocus(Me, txt_NrRenavam, "Número do Renavam.", 1)
    End Sub

    Private Sub txt_NrRenavam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRenavam.LostFocus
        SemFocus(Me, txt_NrRenavam, 1)
    End Sub

    Private Sub txt_NrRenavam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRenavam.KeyPress
        ' The Renavam number is filtered with Letras, not Numeros, so it is handled like the plate
        ' and serial number.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

End Class
