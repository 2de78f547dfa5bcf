' Handles the order form's header fields for currency, delivery time, status, client, order number
' and loading date, each wired through the same focus, keystroke, validation and lookup-button
' events. Typed codes are checked against the database with ADODB recordsets on the shared
' connection CnBanco; lookup buttons open search forms through Centra_Pesquisa and then act on
' whatever value the text box holds afterwards. A valid client code is expanded into a description
' label, with credit limit, advance balance and pending titles appended in turn, and then drives
' the delivery-address panel and the multiple-classification check. Shared globals such as
' frm_Nome and Codigo_Pesquisado are set before opening other forms, so the order of those
' assignments matters.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the currency search and, only if the currency box then holds a number, loads its
    ''' exchange rate.
    ''' </summary>
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' The "_Moeda" suffix on frm_Nome tells the shared search form which field of this
            ' form it is serving.
            frm_Nome = Me.Name & "_Moeda"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
            If IsNumeric(txt_Moeda.Text) Then Call Get_Cotacao_Moeda()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_HrEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.GotFocus
        Call ComFocus(Me, txt_HrEntrega, "Hora para Entrega.", 0)
    End Sub
    Private Sub txt_HrEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrega.LostFocus
        Call SemFocus(Me, txt_HrEntrega, 1)
    End Sub
    ''' <summary>
    ''' Replaces the typed character with the code returned by Numeros, so that helper alone decides
    ''' which keystrokes reach the box.
    ''' </summary>
    Private Sub txt_HrEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_HrEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrega.Validating
        Try
            ' An empty delivery time is allowed and skips formatting entirely.
            If Trim(txt_HrEntrega.Text) = "" Then Exit Sub
            ' Cancelling keeps focus in the box until Format_Hora accepts the text.
            If Not Format_Hora(txt_HrEntrega, txt_HrEntrega.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        Call ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub
    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        Call SemFocus(Me, txt_Status, 1)
    End Sub
    Private Sub txt_Status_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq acts like clicking the status lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Status_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Resolves the typed status code to its description and checks whether the current user may
    ''' use it; an unknown code cancels validation, while a forbidden code only warns.
    ''' </summary>
    Private Sub txt_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating
        Try
            ' Empty is flagged as required but not cancelled, so focus can still leave the field.
            If txt_Status.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            End If
            ' When the text equals the shared txt_DescCampo value the database lookup is skipped.
            If txt_Status.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' Lets the status bar message repaint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is needed so RecordCount gives the real row count
                    ' instead of -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & txt_Status.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Rst,
                                         Sql)
                    Sql = String.Empty
                    ' No row for the code keeps focus in the box via e.Cancel.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                        ' The permission check runs only after the code is known to exist; a
                        ' refusal sets the error icon but leaves e.Cancel unset.
                        If Not Get_Permissao_Status(txt_Status.Text) Then
                            MsgBox("Status não Permitido para Usuário Atual!" & vbCrLf &
                                   "Verifique as Configurações." & vbCrLf &
                                   "[Menu / Gerenciador Empresa / Cadastro de Usuário - Opção: Status Fluxograma de Pedidos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status,
                                               "Status não Permitido para Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    ' The recordset is closed on both the found and not-found paths before the
                    ' reference is dropped.
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text clears the description and shows the required-field error.
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' After the status search returns, repeats the same user permission check the validation does,
    ''' warning but not clearing the chosen code.
    ''' </summary>
    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)
            If IsNumeric(txt_Status.Text) Then
                If Not Get_Permissao_Status(txt_Status.Text) Then
                    MsgBox("Status não Permitido para Usuário Atual!" & vbCrLf &
                           "Verifique as Configurações." & vbCrLf &
                           "[Menu / Gerenciador Empresa / Cadastro de Usuário - Opção: Status Fluxograma de Pedidos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Status não Permitido para Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub
    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub
    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Unlike the numeric-only boxes, the client box passes through Letras, so letters can be
        ' typed and trigger a name search in validation.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cliente_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Resolves the client box by code or unformatted CPF/CNPJ, falling back to the client search
    ''' form for other text, and then refreshes every client-dependent part of the order.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' With an empty client the address panel is still refreshed, here with 0 as the
            ' client, before the required error is shown.
            If txt_Cliente.Text = "" Then
                _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega,
                btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""
                Exit Sub
            End If
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            ' Any other client value clears the observations so notes from a previous client do
            ' not carry over.
            If Trim(txt_OBS.Text) <> "" Then txt_OBS.Text = ""

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim FiltroSql As String
                    ' One value is matched against both the entity code and the unformatted
                    ' document number, limited to active clients, plus the branch filter from
                    ' Get_Filtro_Entidade_Filial.
                    FiltroSql = "(X_CLIENTE = 1) AND (X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR " &
                                "NR_CPFCNPJ_SEM_FORMATO = '" & txt_Cliente.Text & "')" &
                                Get_Filtro_Entidade_Filial(Me)
                    ' A positive Codigo_Usuario_Vendedor narrows the search further with the
                    ' salesperson restriction.
                    If Codigo_Usuario_Vendedor > 0 Then
                        FiltroSql = FiltroSql & Verifica_Vendedores_Entidade()
                    End If
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ FROM DBO.SEL_CLIENTES WHERE " & FiltroSql
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                         Me.Name,
                                         0,
                                         Rst,
                                         Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Writing CD_ENTIDADE back means a client found by document number ends up
                        ' showing its entity code, e.g. typing an 11-digit CPF leaves the box
                        ' holding that client's code.
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                        ' Builds the label as name, CNPJ, state registration, then city/UF; the
                        ' next steps append credit limit and advance balance to this same text in
                        ' that order.
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                        VerificaSaldoAdiantamento(txt_Cliente.Text)

                        ' Pending receivables are filtered to this client's titles with a positive
                        ' balance, sorted by due date.
                        If X_Exibir_Pendecia_Financeira Then Call Get_Pendencias_Cliente("", "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        ' The last-sale check runs only when the blocking flag is off, using
                        ' Nr_Dias_Verificar_Ultima_Venda as the day count.
                        If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                        Call Get_Dados_Padrao_Cliente()

                        ' CInt here throws on codes beyond the Integer range; the exception goes
                        ' to Trata_Erros.
                        If X_Exibir_Adiantamento_Cliente Then Call Verifica_Valor_Adiantamento(CInt(txt_Cliente.Text))
                    End If
                    .Close()
                    Rst = Nothing
                End With

            ElseIf txt_Cliente.Text <> "" Then
                ' Non-numeric text is treated as a search term: the client search form opens and
                ' whatever it leaves in the box is checked again.
                frm_Nome = Me.Name & "_Cliente"
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                ' If the search ends without a numeric code, box and label are cleared and flagged
                ' as required.
                If Not IsNumeric(txt_Cliente.Text) Then
                    txt_Cliente.Text = ""
                    lbl_Cliente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                    Call Get_Dados_Padrao_Cliente()
                    lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                    VerificaSaldoAdiantamento(txt_Cliente.Text)

                    ' This path passes txt_FrPagto.Text as the first argument where the other two
                    ' callers pass an empty string.
                    If X_Exibir_Pendecia_Financeira Then Call Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO",
                        "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")
                End If
                ' The IsNumeric guard keeps CInt from failing when the search left the box empty.
                If X_Exibir_Adiantamento_Cliente AndAlso IsNumeric(txt_Cliente.Text) Then Call Verifica_Valor_Adiantamento(CInt(txt_Cliente.Text))
            Else
                ' Reached only when the text is non-empty yet the numeric branch was not taken and
                ' the earlier empty check already exited, so this clears the label and sets the
                ' error.
                lbl_Cliente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs after every branch that does not exit early, passing 0 when the box is empty
            ' and the client text otherwise.
            Call _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega,
                btnEnderecoEntrega, pnlEnderecoEntrega,
                If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            ' Runs last so the classification prompt appears only after the client data and
            ' address are in place.
            ValidaMultiplaClassificacoes(txt_Cliente.Text, txt_Codigo.Text, "TBL_PEDIDOS", "CD_PEDIDO")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the client's advance balance to the client label when it is positive; errors are
    ''' reported and do not stop the caller.
    ''' </summary>
    Private Sub VerificaSaldoAdiantamento(codigoEntidade As String)
        Try
            ' The entity is loaded from the client text box through CInt, filtered by
            ' Codigo_Empresa and Codigo_Filial.
            Dim listaAdiantamento = _financeiroRepositorio.ObterEntidadeAdiantamento(_entidadeRepositorio.ObterEntidade(CInt(txt_Cliente.Text)), Codigo_Empresa, Codigo_Filial)
            ' The balance is total inflows minus total outflows, e.g. entries of 500 and 200 with
            ' an outflow of 100 give 600; an empty list sums to 0 and nothing is shown.
            Dim saldoAdiantamento = listaAdiantamento.Sum(Function(x) x.ValorEntrada - x.ValorSaida)
            ' Zero or negative balances add nothing to the label.
            If saldoAdiantamento > 0 Then
                lbl_Cliente.Text = $"{lbl_Cliente.Text} - Saldo de Adiantamento: {CType(saldoAdiantamento, Decimal).ToString("R$ #,##0.00")}"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts for a classification when the client has rows in the multiple-classification list
    ''' and stores the result in txtUltimaClassificacao.
    ''' </summary>
    Private Sub ValidaMultiplaClassificacoes(codigoCliente As String, codigoLancamento As String, nomeTabela As String, nomeCampo As String)
        Try

            ' Nothing is checked for an empty client, which is the case after the client box is
            ' cleared.
            If String.IsNullOrEmpty(codigoCliente) Then
                Exit Sub
            End If

            ' Counts entries whose CodigoEntidade equals the client code, comparing a repository
            ' value with the string argument.
            Dim x = _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(a) a.CodigoEntidade = codigoCliente).Count()

            If (x > 0) Then
                MsgBox("ATENÇÃO!" & vbCrLf &
                        "Este cliente possúi multiplas formas de classificação, escolha uma.", MsgBoxStyle.Information, My.Application.Info.Title)
                ' The returned value is kept on the form; codigoLancamento, table and field name
                ' are passed through for AtualizaMultiplasClassificacoes to use.
                Me.txtUltimaClassificacao.Text = AtualizaMultiplasClassificacoes(codigoCliente, codigoLancamento, nomeTabela, nomeCampo)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a modal grid listing the classifications linked to one client, joining the
    ''' multiple-classification table to the classification descriptions.
    ''' </summary>
    Public Sub CarregaPesquisa(ByVal codigoCliente As String)
        Try

            frm_Nome = Me.Name
            ' Codigo_Pesquisado is reset before the dialog opens, so a value left by an earlier
            ' search is not mistaken for this one.
            Codigo_Pesquisado = 0

            Dim parametrosPesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa de Tipo de Armamento"
            }

            parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CLASSIFICACAO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Classificação", "DS_CLASSIFICACAO", True, 400, True, False, DataGridViewContentAlignment.NotSet)

            parametrosPesquisa.tabelaPesquisa = "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA"
            parametrosPesquisa.sqlPesquisa = "SELECT TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO, TBL_ENTIDADES_CLASSIFICACAO.DS_CLASSIFICACAO FROM TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA JOIN TBL_ENTIDADES_CLASSIFICACAO ON TBL_ENTIDADES_CLASSIFICACAO.CD_CLASSIFICACAO = TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA.CD_CLASSIFICACAO"
            ' The client code is placed directly in the filter, so it must already be a numeric
            ' code.
            parametrosPesquisa.filtroSqlPesquisa = $"CD_ENTIDADE = {codigoCliente}"

            Dim formularioPesquisa = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            ' ShowDialog blocks until the search form closes; nothing is read back here.
            formularioPesquisa.ShowDialog()

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the client search and, when a numeric code comes back, runs the same client-dependent
    ''' refresh as validation, including the address panel.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name & "_Cliente"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' Without a numeric code after the search nothing is refreshed and the address panel
            ' keeps its previous state.
            If IsNumeric(txt_Cliente.Text) Then
                If Not X_Bloquear_Lcto_Dias_Venda_Vencido Then Call Verifica_Ultima_Venda_Entidade(Me, txt_Cliente.Text, Nr_Dias_Verificar_Ultima_Venda)
                Call Get_Dados_Padrao_Cliente()
                lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                VerificaSaldoAdiantamento(txt_Cliente.Text)

                Call _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega,
                        btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

                If X_Exibir_Pendecia_Financeira Then Call Get_Pendencias_Cliente("", "DT_VENCIMENTO",
                        "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & txt_Cliente.Text & " AND VL_SALDO > 0", True, True, "")

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrOrdem_GotFocus(sender As Object, e As EventArgs) Handles txt_NrOrdem.GotFocus
        Call ComFocus(Me, txt_NrOrdem, "Número de Ordem de Entrega.", 1)
    End Sub
    Private Sub txt_NrOrdem_LostFocus(sender As Object, e As EventArgs) Handles txt_NrOrdem.LostFocus
        Call SemFocus(Me, txt_NrOrdem, 1)
    End Sub
    Private Sub txt_NrOrdem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrOrdem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Any text is accepted; validation only clears an earlier error icon.
    ''' </summary>
    Private Sub txt_NrOrdem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdem.Validating
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdem, "", ErrorIconAlignment.MiddleLeft)
    End Sub
    ''' <summary>
    ''' Opens the status registration form as an MDI child of the main window, preselecting the
    ''' current status when it is numeric.
    ''' </summary>
    Private Sub lkb_Status_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Status.LinkClicked
        ' This marker in frm_Nome lets the opened form tell it was called from another form rather
        ' than the menu.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Status.Text) Then
            ' A non-numeric status leaves Codigo_Pesquisado unchanged from earlier use.
            Codigo_Pesquisado = txt_Status.Text
        End If
        Call CentraMDIFilho(frm_Principal,
                            frm_Status_Global,
                            0)
    End Sub
    Private Sub txt_DtCarregamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCarregamento.GotFocus
        Call ComFocus(Me, txt_DtCarregamento, "Data de Carregamento.", 0)
    End Sub
    Private Sub txt_DtCarregamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCarregamento.LostFocus
        Call SemFocus(Me, txt_DtCarregamento, 1)
    End Sub
    ''' <summary>
    ''' The loading date box uses the same Numeros keystroke filter as the other numeric boxes.
    ''' </summary>
    Private Sub txt_DtCarregamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCarregamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
