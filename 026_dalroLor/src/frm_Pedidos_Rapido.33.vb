' Handles the events of a quick-order form. Double-clicking a last-sales row loads its product and
' unit price into the item fields. The discount value and percent fields are kept in step, and
' each is checked against a limit and against the maximum set for the current payment method, with
' a credit-authorization window when that maximum is exceeded. The code field looks up an order by
' number within the company, and also within the branch and seller where the user is restricted,
' before calling Localizar or Novo. Two buttons write the client's observation or comment to
' TBL_ENTIDADES and log old and new text through a separate log connection. Shared globals such as
' frm_Chamou, frm_Nome, txt_DescCampo and X_Autorizou_Credito carry context between these handlers
' and the forms they open.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Sistema
Imports Mivorio.Empresarial.Entities.Sistema
Imports Mivorio.Empresarial.DBO
Imports AutoMapper

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

    Private Sub dgv_UltimaVenda_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_UltimaVenda.DoubleClick

        Try

            ' CurrentRow is read only when the grid has rows, so an empty grid leaves the item
            ' fields untouched.
            If dgv_UltimaVenda.RowCount > 0 Then

                txt_Produto.Text = dgv_UltimaVenda.CurrentRow.Cells("CD_MATERIAL_PEDIDO").Value
                ' Setting Text does not raise Validating, so the product validation is called by
                ' hand to run the product lookup. The unit price is written after it, so the price
                ' from the grid is the last value left in the field.
                Call txt_Produto_Validating(Me, New System.ComponentModel.CancelEventArgs)
                txt_VlUnitario.Text = dgv_UltimaVenda.CurrentRow.Cells("VL_UNITARIO_ULTIMOS_PEDIDOS").Value
                If txt_CME.Enabled Then txt_CME.Focus()

                ' Clearing txt_DescCampo means the next Validating compares the field text against
                ' an empty string, so unchanged-text early exits elsewhere do not skip work for
                ' the values just loaded.
                txt_DescCampo = ""
                Call Formata_Campos()

            End If

        Catch ex As Exception

            ' The error text gets the name of the running method so Trata_Erros can report where
            ' it was raised.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub dgv_Pedidos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pedidos.Click
        ' Items are reloaded only when the orders grid has rows to select from.
        If dgv_Pedidos.RowCount > 0 Then Call Pesquisar_Pedidos_Itens()
    End Sub

    Private Sub btn_Detalhamento_Comissoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Comissoes.Click

        ' When Set_Registro_Bloqueado returns True for TbPedidos, the commission detail is not
        ' opened.
        If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then Exit Sub

        ' A numeric lbl_ID means an order is loaded. Without one, the button does nothing.
        If IsNumeric(lbl_ID.Text) Then

            ' The caller name is stored in the shared frm_Chamou before the child form is shown.
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Pedidos_Itens_Comissao, 0)

        End If

    End Sub

    Private Sub btn_Volumes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Volumes.Click

        ' Volumes need both a loaded order code and at least one item row in the detail grid.
        If IsNumeric(lbl_Cod.Text) AndAlso dgv_Detalhamento.RowCount > 0 Then
            frm_Chamou = Me.Name
            Call CentraMDIFilho_Modal(frm_Pedidos_Itens_Volumes)
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' This window takes its caller from frm_Nome rather than frm_Chamou.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_VlUnitario_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.GotFocus
        Call ComFocus(Me, txt_VlUnitario_Moeda, "Valor Unitário em Moeda.", 0)
    End Sub

    Private Sub txt_VlUnitario_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario_Moeda.KeyPress
        ' The key code and the field's current text go to NumerosD, and the code it returns
        ' replaces the typed key. ActiveControl is this field while it is receiving keys.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlUnitario_Moeda.LostFocus
        Call SemFocus(Me, txt_VlUnitario_Moeda, 1)
    End Sub

    Private Sub txt_VlUnitario_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario_Moeda.Validating
        Try
            ' Text equal to txt_DescCampo is treated as unchanged, and nothing is recalculated.
            If txt_VlUnitario_Moeda.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                ' The domestic unit price is the foreign-currency price times the exchange rate.
                ' For example, 10 × 5.25 gives 52.5. A non-numeric rate makes CDbl throw, which
                ' lands in the Catch.
                txt_VlUnitario.Text = CDbl(txt_VlUnitario_Moeda.Text) * CDbl(txt_VlCotacao.Text)
                ' An empty message clears any error icon previously shown on this field.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress

        ' Verifica_Itens is asked first, and the header/item discount check runs only if it did
        ' not already reject the key.
        e.Handled = Verifica_Itens()
        If e.Handled = False Then e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)

        ' The numeric filter still runs on the key after the checks above, whatever they returned.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    Private Sub txt_VlDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating

        ' The whole recalculation runs only when the value differs from txt_DescCampo.
        If txt_VlDesconto.Text <> txt_DescCampo Then

            Call Formata_Campos()

            'Valida Forma de Pagamento quando Julgar Necessário (Pode ir Direto pelo Desconto)
            Call ValidarRegrasFormaPagamento()

            ' Receives the typed discount, the item discount total Vl_Desconto_Itens, the order
            ' code and the constant 6.
            Call Zerar_Desconto_Cabecalho_Item(txt_VlDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 6)

            ' The value is capped by the invoice total ed_VlTotalNF. For example, 120 against a
            ' total of 100 resets both discount fields to 0 and returns focus here.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotalNF.Text) Then

                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation + vbOKOnly, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()

                Call Formata_Campos()

                Exit Sub

            Else

                Dim Autorizou As Boolean = False
                Dim VlMaximoDescontoFormaPagamento As String = ""

                ' Reads the payment method's maximum discount value, filtered by the condition
                ' from Condicao_Forma_Pagamento.
                VlMaximoDescontoFormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO", _
                                                                    "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                                                    Condicao_Forma_Pagamento(), "", "")

                ' A missing or non-numeric maximum becomes 0, and because the check below runs
                ' only for values above 0, this means no limit applies.
                If Not IsNumeric(VlMaximoDescontoFormaPagamento) Then VlMaximoDescontoFormaPagamento = 0

                If CDbl(VlMaximoDescontoFormaPagamento) > 0 Then

                    ' When the discount is over the method's maximum, the user is warned and the
                    ' authorization window is opened.
                    If CDbl(txt_VlDesconto.Text) > CDbl(VlMaximoDescontoFormaPagamento) Then

                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf &
                               "Valor Máximo de Desconto Configurado: " & VlMaximoDescontoFormaPagamento,
                                vbExclamation + vbOKOnly, My.Application.Info.Title)

                        ' Autorizou records that the authorization window was shown. Past this
                        ' point it causes the final percent check to be skipped.
                        Autorizou = True
                        ' The "_Desconto" suffix on the caller name distinguishes this use of the
                        ' authorization form from its other callers.
                        frm_Chamou = Me.Name & "_Desconto"

                        Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        ' X_Autorizou_Credito is read after the call returns. A False value clears
                        ' both discount fields and stops, so a refused discount is never kept.
                        If X_Autorizou_Credito = False Then

                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            txt_VlDesconto.Focus()

                            Call Formata_Campos()

                            Exit Sub

                        End If

                    End If

                End If

                ' The percent is taken over the products total ed_VlProdutos, not the invoice
                ' total used above. For example, 15 of 300 gives 5. A zero discount short-circuits
                ' to 0.0 without dividing.
                txt_PrDesconto.Text = If(CDbl(txt_VlDesconto.Text) = 0, 0.0, (CDbl(txt_VlDesconto.Text) / CDbl(ed_VlProdutos.Text)) * 100)

                Call Formata_Campos()

                If Autorizou = False Then
                    ' From the value field the flags are (False, True, 0). The percent handler
                    ' passes (True, False, 0).
                    Call Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE fragment for the payment-method lookups. Text "12" gives
    ''' "CD_FORMA_PAGAMENTO = 12", with the invariant culture keeping the digits free of separators.
    ''' Empty or non-numeric text gives "1 = 0", which matches no row, so callers receive no value
    ''' and treat the maximum as 0.
    ''' </summary>
    Private Function Condicao_Forma_Pagamento() As String
        Dim CodigoFormaPagamento As Long
        If Long.TryParse(txt_FrPagto.Text, CodigoFormaPagamento) Then
            Return "CD_FORMA_PAGAMENTO = " & CodigoFormaPagamento.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "1 = 0"
    End Function

    Private Sub txt_Codigo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Key codes pass through Numeros, whose return value replaces the typed key. Unlike
        ' NumerosD, it is not given the field text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Unchanged text, compared with txt_DescCampo, skips the lookup.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                ' A client-side cursor is set so that RecordCount is populated after opening. A
                ' server-side forward-only ADO cursor would report -1.
                Dim Tab As New ADODB.Recordset
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                With Tab
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                'Busca Usuário
                Dim _Usuario As Usuario = (New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)).ObterUsuario(Integer.Parse(Codigo_Usuario))

                ' SQL para Pesquisa no Banco
                Dim whereCondition As String = $"(CD_PEDIDO = {txt_Codigo.Text}) AND (CD_EMPRESA = {Codigo_Empresa}) " & If(_Usuario.Administrador, "", $"AND (CD_FILIAL = {Codigo_Filial})")

                'Restringi Vendedor Caso o Mesmo Esteja Cadastrado na Negociação
                If Codigo_Usuario_Vendedor > 0 Then whereCondition += Replace(Verifica_Vendedores_Entidade(), "CD_ENTIDADE", "CD_CLIENTE")
                ' The condition always filters by order number and company. The branch filter is
                ' added only for non-administrators, and the seller fragment is added when
                ' Codigo_Usuario_Vendedor is above 0, with CD_ENTIDADE renamed to CD_CLIENTE. For
                ' example, order 55 in company 1 for a non-admin in branch 3 gives "(CD_PEDIDO =
                ' 55) AND (CD_EMPRESA = 1) AND (CD_FILIAL = 3)".
                Sql = String.Concat("SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE (", whereCondition, ")")

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tab, Sql)

                Sql = ""

                With Tab

                    ' A match stores the found number in Codigo_Pesquisado for Localizar to load.
                    ' A miss warns the user, clears the field and calls Novo(0).
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_PEDIDO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & Chr(13) & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        ' Focus is set before the text is cleared, and only when the field is
                        ' enabled.
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If

                    ' The recordset is closed on both branches before the reference is dropped.
                    .Close()

                End With

                Tab = Nothing

            End If

            ' The status resets after a non-numeric entry as well as after a search. It is not
            ' reset on the early unchanged-text exit or when an exception is caught.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCr & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        e.Handled = Verifica_Itens()
        ' The same key gate as the discount value field: items first, then the header/item
        ' discount check.
        If e.Handled = False Then e.Handled = Validar_Desconto_Cabecalho_Item(Vl_Desconto_Itens)

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating

        Try

            If txt_PrDesconto.Text <> txt_DescCampo Then

                Call Formata_Campos()

                ' Receives the typed percent, the item discount total, the order code and 6.
                Call Zerar_Desconto_Cabecalho_Item(txt_PrDesconto.Text, Vl_Desconto_Itens, lbl_Cod.Text, 6)

                ' Percents above 100 reset both discount fields to 0 and return focus here.
                If CDbl(txt_PrDesconto.Text) > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()

                    Call Formata_Campos()

                    Exit Sub

                Else

                    Dim Autorizou As Boolean = False
                    Dim PrMaximoDescontoFormaPagamento As String = ""

                    ' Reads the payment method's maximum discount percent with the same condition
                    ' as the value lookup.
                    PrMaximoDescontoFormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO",
                                                                        "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                                                        Condicao_Forma_Pagamento(), "", "")

                    ' A missing or non-numeric maximum becomes 0, so no percent limit is applied.
                    If Not IsNumeric(PrMaximoDescontoFormaPagamento) Then PrMaximoDescontoFormaPagamento = 0

                    If CDbl(PrMaximoDescontoFormaPagamento) > 0 Then

                        If CDbl(txt_PrDesconto.Text) > CDbl(PrMaximoDescontoFormaPagamento) Then

                            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf &
                                    "Percentual Máximo de Desconto Configurado: " & PrMaximoDescontoFormaPagamento,
                                    vbExclamation + vbOKOnly, My.Application.Info.Title)

                            ' Marks that the authorization window ran, which skips the final
                            ' percent check whatever the outcome.
                            Autorizou = True
                            frm_Chamou = Me.Name & "_Desconto"

                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                            ' A refused authorization clears both fields and keeps focus on the
                            ' percent.
                            If X_Autorizou_Credito = False Then

                                txt_PrDesconto.Text = 0
                                txt_VlDesconto.Text = 0
                                txt_PrDesconto.Focus()

                                Call Formata_Campos()

                                Exit Sub

                            End If

                        End If

                    End If

                    ' The value is the products total times the percent. For example, 300 × (5 /
                    ' 100) gives 15.
                    txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(txt_PrDesconto.Text) / 100)

                    Call Formata_Campos()

                    ' For a percent above 0, the value text is stored in txt_DescCampo. A later
                    ' Validating of the value field that sees the same text then exits without
                    ' recomputing the percent.
                    If CDbl(txt_PrDesconto.Text) > 0 Then txt_DescCampo = txt_VlDesconto.Text

                    If Autorizou = False Then
                        ' The flags are swapped relative to the value handler, (True, False, 0).
                        Call Get_Verifica_Percentual_Desconto_FrPagto(True, False, 0)
                    End If

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Atualiza_OBS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Atualiza_OBS.Click

        Try

            ' Observation updates stop when Set_Registro_Bloqueado returns True for the order
            ' record.
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then Exit Sub

            ' Without a numeric client code there is no entity row to update.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            If MsgBox("Confirma Atualizar Observações?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then

                Exit Sub

            Else

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                System.Windows.Forms.Application.DoEvents()

                ' The code of the form named frm_Clientes is fetched so the log entry is filed
                ' under the client form, not this one. A missing code becomes 0.
                Dim CodigoFormulario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMULARIO",
                                                                    "TBL_FORMULARIOS",
                                                                    "DS_NOMEFORM = '" & "frm_Clientes" & "'", "", "")

                If Not IsNumeric(CodigoFormulario) Then CodigoFormulario = 0

                frm_Principal.st_Status.Text = "Aguarde... Buscando Observação Anterior."
                System.Windows.Forms.Application.DoEvents()

                ' The stored observation is read to detect a change and to be logged as the
                ' previous value.
                Dim OBSAnterior As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS",
                                                               "TBL_ENTIDADES",
                                                               "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                ' Nothing is written or logged when the text is unchanged.
                If ed_OBSCliente.Text <> OBSAnterior Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação do Cliente."
                    System.Windows.Forms.Application.DoEvents()

                    ' Single quotes are doubled so the text fits inside the SQL string literal.
                    CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET DS_OBS = '" & Replace(ed_OBSCliente.Text, "'", "''") & "' WHERE CD_ENTIDADE = " &
                                    txt_Cliente.Text)

                    ' The entity update has already run when the log database is missing, so only
                    ' the log entry is skipped, with a warning.
                    If X_Database_Log = False Then

                        MsgBox("Banco de Dados de Log não Localizado!" & vbCrLf & "[Contate o Administrador do Sistema].",
                                vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log Observação do Cliente."
                        System.Windows.Forms.Application.DoEvents()

                        'Alimenta LOG
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                        "(    CD_USUARIO,             CD_CHAVE_TABELA,             CD_FORMULARIO,           DS_FORMULARIO,           DS_NOMEFORM,        DS_DATABASE_LOG,              DT_LOG,     DS_CAMPO,      DS_DADOS_ATUAIS,                 DS_DADOS_ANTERIORES,   DS_TABELA,           DS_LOGIN)" &
                        "VALUES                  (" & Codigo_Usuario & ", " & txt_Cliente.Text & ", " & CodigoFormulario & ", " & "'" & frm_Clientes.Text & "', 'frm_Clientes', " & "'" & CnBanco.DefaultDatabase &
                        "', GETDATE(), 'txt_OBS', '" & Replace(ed_OBSCliente.Text, "'", "''") & "', " & "'" & Replace(OBSAnterior, "'", "''") & "', " & "'" & "TBL_ENTIDADES', " & "'" & frm_Principal.st_Usuario.Text & "')")

                    End If

                    ' Success is shown whether or not the log row was written.
                    MsgBox("Observação Atualizada com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Atualiza_Comentario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Atualiza_Comentario.Click

        Try

            ' Unlike the observation button, no blocked-record check runs before this one. Only a
            ' numeric client code is required.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            If MsgBox("Confirma Atualizar Comentários?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then

                Exit Sub

            Else

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."
                System.Windows.Forms.Application.DoEvents()

                ' The comment change is also logged under the client form's code, with 0 when none
                ' is found.
                Dim CodigoFormulario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMULARIO",
                                                                    "TBL_FORMULARIOS",
                                                                    "DS_NOMEFORM = '" & "frm_Clientes" & "'", "", "")

                If Not IsNumeric(CodigoFormulario) Then CodigoFormulario = 0

                frm_Principal.st_Status.Text = "Aguarde... Buscando Comentário Anterior."
                System.Windows.Forms.Application.DoEvents()

                ' The stored comment is read both for the change test and as the previous value in
                ' the log.
                Dim ComentarioAnterior As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_COMENTARIO",
                                                                      "TBL_ENTIDADES",
                                                                      "CD_ENTIDADE = " & txt_Cliente.Text, "", "")

                ' An unchanged comment leads to no update, no log and no message.
                If ed_Comentarios.Text <> ComentarioAnterior Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Comentário do Cliente."
                    System.Windows.Forms.Application.DoEvents()

                    ' Quotes in the comment are doubled for the SQL literal, as in the observation
                    ' update.
                    CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET DS_COMENTARIO = '" & Replace(ed_Comentarios.Text, "'", "''") & "' WHERE CD_ENTIDADE = " &
                                    txt_Cliente.Text)

                    ' When the log database flag is off, the update stands and only a warning is
                    ' shown.
                    If X_Database_Log = False Then

                        MsgBox("Banco de Dados de Log não Localizado!" & vbCrLf & "[Contate o Administrador do Sistema].",
                               vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log Comentário do Cliente."
                        System.Windows.Forms.Application.DoEvents()

                        'Alimenta LOG
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                        "(    CD_USUARIO,             CD_CHAVE_TABELA,             CD_FORMULARIO,           DS_FORMULARIO,           DS_NOMEFORM,        DS_DATABASE_LOG,              DT_LOG,     DS_CAMPO,              DS_DADOS_ATUAIS,                  DS_DADOS_ANTERIORES,          DS_TABELA,           DS_LOGIN)" &
                        "VALUES                  (" & Codigo_Usuario & ", " & txt_Cliente.Text & ", " & CodigoFormulario & ", " & "'" & frm_Clientes.Text & "', 'frm_Clientes', " & "'" & CnBanco.DefaultDatabase &
                        "', GETDATE(), 'txt_Comentarios', '" & Replace(ed_Comentarios.Text, "'", "''") & "', " & "'" & Replace(ComentarioAnterior, "'", "''") & "', " & "'" & "TBL_ENTIDADES', " & "'" & frm_Principal.st_Usuario.Text & "')")

                    End If

                    ' Reported after the update whether or not a log row was inserted.
                    MsgBox("Comentário Atualizada com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)

                End If

            End If

        Catch ex As Exception
            ' Errors from either connection end up here with this method's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
