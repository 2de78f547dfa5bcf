' Handles part of the counter quote form: it checks item discounts against limits set on the
' chosen payment method, filters and checks purchase order numbers, looks up the construction site
' for the header and for items, gates contract generation and opens the appointments agenda.
' Lookups run as ADODB queries over the shared connection CnBanco, show progress in
' frm_Principal's status bar, and report field problems through Provider_Erro and exceptions
' through Trata_Erros. Global variables carry state between forms: X_Autorizou_Credito holds the
' result of discount authorization, frm_Chamou and frm_Nome tell opened forms which caller opened
' them, and Codigo_Pesquisado passes the quote code to the contract form. Before contract
' generation the quote may be saved, and only then is the contract form opened.
Imports dalroLor.ConexaoBd
Imports dalroLor.Variaveis
Imports dalroLor.Procedures
Imports System.Reflection

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form


#Region "Declarações"

#End Region

#Region "Calculos Descontos"

    ''' <summary>
    ''' Works in three modes. With both flags False it copies the payment method's
    ''' PR_MAXIMO_DESCONTO into the item percent and derives the value from it: a limit of 5 and a
    ''' total of 200 give 200 * (5 / 100) = 10. X_Verifica_Valor checks the typed value against
    ''' VL_MAXIMO_DESCONTO, and X_Verifica_Percentual checks the typed percent against
    ''' PR_MAXIMO_DESCONTO. A check that fails asks for authorization. If none is given, both
    ''' discount fields are reset to zero. The query only matches methods with X_SOMENTE_VENDA = 1,
    ''' so other methods leave the fields unchanged.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto_Item(Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal X_Verifica_Percentual As Boolean = False)

        Try

            ' A blank or non-numeric payment code skips everything, including the status messages,
            ' so the discount fields stay as typed.
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."

                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim TbForma_Pagamento As New ADODB.Recordset

                Dim Sql As String = ""

                With TbForma_Pagamento

                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount accurate in ADO, and the
                    ' RecordCount test below depends on it.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    If .State = 1 Then .Close()

                    ' The payment code is concatenated straight into the SQL, so the IsNumeric
                    ' guard above is what keeps this text a number.
                    Sql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO " &
                               " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                               " WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"

                End With

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbForma_Pagamento, Sql)

                Sql = String.Empty

                If TbForma_Pagamento.RecordCount > 0 Then

                    ' Default mode only; in the checking modes the typed values must be kept, so
                    ' they are not overwritten from the configuration.
                    If Not X_Verifica_Valor And Not X_Verifica_Percentual Then

                        txt_PrDesconto_Item.Text = TbForma_Pagamento.Fields("PR_MAXIMO_DESCONTO").Value

                        ' Compares the text with 0 through VB's implicit conversion. With a
                        ' configured percent of 0 the percent is reset to 0 and the value field is
                        ' left as it was.
                        If txt_PrDesconto_Item.Text > 0 Then

                            txt_VlDesconto_Item.Text = ed_VlTotal.Text * (txt_PrDesconto_Item.Text / 100)

                        Else
                            txt_PrDesconto_Item.Text = 0
                        End If

                    End If

                    ' Once X_Autorizou_Credito is True, both limit checks are skipped, so an
                    ' earlier authorization covers every later discount change while the flag
                    ' stays set.
                    If X_Autorizou_Credito = False Then
                        'X_Verifica_Valor: valor do desconto
                        'X_Verifica_Percentual: percentual de desconto
                        If X_Verifica_Valor Then

                            ' A maximum of 0 means no value limit is configured, so any value is
                            ' accepted.
                            If CDbl(TbForma_Pagamento.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then

                                If txt_VlDesconto_Item.Text > CDbl(TbForma_Pagamento.Fields("VL_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & TbForma_Pagamento.Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    ' frm_Chamou tells the authorization form that it was opened
                                    ' for a discount from this form.
                                    frm_Chamou = Me.Name & "_Desconto"

                                    ' The next line reads X_Autorizou_Credito again to decide
                                    ' between rejecting the discount and clearing the error icon.
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If X_Autorizou_Credito = False Then

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)

                                        ' Both fields are reset together, so the percent and the
                                        ' value never disagree after a rejected discount.
                                        txt_PrDesconto_Item.Text = 0

                                        txt_VlDesconto_Item.Text = 0

                                        txt_VlDesconto_Item.Focus()

                                    Else

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

                                    End If

                                End If

                            End If

                        End If

                        ' Can run in the same call as the value check. If that check already reset
                        ' the fields, the percent is 0 and cannot exceed the limit.
                        If X_Verifica_Percentual Then

                            If CDbl(TbForma_Pagamento.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then

                                If txt_PrDesconto_Item.Text > CDbl(TbForma_Pagamento.Fields("PR_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & TbForma_Pagamento.Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    frm_Chamou = Me.Name & "_Desconto"

                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If X_Autorizou_Credito = False Then

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)

                                        txt_PrDesconto_Item.Text = 0

                                        txt_VlDesconto_Item.Text = 0

                                        txt_PrDesconto_Item.Focus()

                                    Else

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto_Item, "", ErrorIconAlignment.MiddleLeft)

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Formata_Campos runs whenever the payment method row was found, in every
                    ' mode.
                    Formata_Campos()

                End If

                ' Closing is reached only when no exception occurred. On an error the status bar
                ' keeps its "Aguarde..." text because "Pronto." is never set.
                TbForma_Pagamento.Close()

                TbForma_Pagamento = Nothing

                frm_Principal.st_Status.Text = "Pronto."

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Ordem Compra"

    ''' <summary>
    ''' ComFocus and SemFocus are called as a pair, with the same control and mode 1; ComFocus also
    ''' passes the hint text.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.GotFocus

        ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)

    End Sub

    Private Sub txt_NrOrdemCompra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.LostFocus

        SemFocus(Me, txt_NrOrdemCompra, 1)

    End Sub

    ''' <summary>
    ''' Letras runs first and Separador second, so after Letras the keys ' . , \ and / are also
    ''' blocked. The ';' key still gets through, which Verifica_Ordem_Compra needs to split several
    ''' order numbers.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

        e.KeyChar = Separador(e.KeyChar)

    End Sub

    ''' <summary>
    ''' Maps each blocked character to an empty string and returns any other character unchanged.
    ''' The result is assigned back to KeyChar.
    ''' </summary>
    Public Function Separador(ByVal Texto As Char) As String ' Não Aceita ou Pontua os Caracteres declarados neste Procedimento.

        Try

            Select Case Texto ' Verifica Tecla

                Case "'"c

                    Separador = ""
                Case "."c

                    Separador = ""
                Case ","c

                    Separador = ""
                Case "\"c

                    Separador = ""
                Case "/"c

                    Separador = ""
                Case Else

                    Separador = Texto

            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            Separador = ""

        End Try

    End Function

    ''' <summary>
    ''' Skipped when the text equals txt_DescCampo, and also when no client is filled in, because
    ''' the duplicate check is per client. e.Cancel is never set, so a duplicate only shows a
    ''' warning and does not hold the focus. When duplicates exist and X_Permite_OC_Repetida is
    ''' True, the error icon is left as it was.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdemCompra.Validating

        If Not txt_NrOrdemCompra.Text = txt_DescCampo Then

            If Not Trim(txt_Cliente.Text) = "" Then
                If Not Trim(txt_NrOrdemCompra.Text) = "" Then

                    If Verifica_Ordem_Compra() Then
                        If Not X_Permite_OC_Repetida Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Existem Ordens de Compra já vinculadas .", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        End If

    End Sub

#End Region

#Region "Obra"

    Private Sub txt_Obra_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtObraCabecalho.GotFocus

        ComFocus(Me, txtObraCabecalho, "Código do Obra.", 1)

    End Sub

    Private Sub txt_Obra_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtObraCabecalho.LostFocus

        SemFocus(Me, txtObraCabecalho, 1)

    End Sub

    Private Sub txt_Obra_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObraCabecalho.KeyPress
        ' Numeros filters the key by its character code, and the result is turned back into a Char
        ' for KeyChar.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Obra_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtObraCabecalho.KeyDown

        Try

            ' The key stored in Cd_Campo_Pesq opens the construction site search, the same as
            ' clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Obra_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Obra_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtObraCabecalho.Validating
        Try

            ' Text equal to txt_DescCampo is not looked up and not flagged.
            If txtObraCabecalho.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including empty text, clears the description and the error, so an
            ' empty site field is accepted.
            If IsNumeric(txtObraCabecalho.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."

                System.Windows.Forms.Application.DoEvents()

                Dim Sql As String

                Dim Tb As New ADODB.Recordset
                With Tb

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txtObraCabecalho.Text
                    ' Retries the open for as long as Get_DeadLock returns True for the caught
                    ' error. A False result leaves the loop without retrying.
                    Do
                        Try
                            .Open(Sql, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                            Exit Do

                        Catch ex As Exception

                            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then
                                Continue Do

                            Else
                                Exit Do

                            End If

                        End Try

                    Loop

                    Sql = String.Empty

                    ' With no matching site, e.Cancel keeps the focus in the field until a valid
                    ' code or non-numeric text is entered.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txtObraCabecalho, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lblObraCabecalho.Text = .Fields("DS_OBRA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txtObraCabecalho, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb = Nothing
                End With
            Else

                lblObraCabecalho.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txtObraCabecalho, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set before the search opens, with the "_Obras" suffix, so the shared search form
    ''' can tell which caller and field it serves.
    ''' </summary>
    Private Sub btn_Obra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnObraCabecalho.Click

        Try

            frm_Nome = Me.Name & "_Obras"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Outros Procs"

    ''' <summary>
    ''' Splits the purchase order text on ';' and, for each non-blank number, looks for quotes of
    ''' the same client whose stored list contains it. A stored "A1;B2;C3" matches A1 as the first
    ''' entry, C3 as the last, B2 as a middle entry, and a stored "A1" matches A1 exactly. Returns
    ''' True if any match was found, after one message lists every match. It returns False when the
    ''' client code is not an integer. On an exception it also returns False, since the function
    ''' result is never assigned.
    ''' </summary>
    Private Function Verifica_Ordem_Compra() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos Agrupados!"

        Try

            Dim X_Ordem_Repetida As Boolean = False

            Dim X_Msg As String = "Ordens de compra já vinculas a orçamentos." & vbNewLine

            Dim Cd_Cliente As Long

            ' Parsing with the invariant culture into a Long means Cd_Cliente_Sql holds only an
            ' integer's digits before it goes into the SQL.
            If Not txt_NrOrdemCompra.Text = "" AndAlso Long.TryParse(Trim(txt_Cliente.Text), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Cd_Cliente) Then

                Dim Cd_Cliente_Sql As String = Cd_Cliente.ToString(System.Globalization.CultureInfo.InvariantCulture)

                ' Consecutive or trailing ';' produce empty parts; the blank check below skips
                ' them.
                Dim Ordem() As String = Split(txt_NrOrdemCompra.Text, ";")

                Dim descricao As String = ""

                Dim sql As String = ""

                For i As Long = 0 To Ordem.Length - 1

                    descricao = Ordem(i)

                    If Not Trim(descricao) = "" Then

                        Dim Tb_Orçamento_Compra As New ADODB.Recordset

                        With Tb_Orçamento_Compra

                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' In SQL AND binds tighter than OR, so each order-number test pairs
                            ' with its own client filter. Single quotes in the number are doubled
                            ' so they stay inside the string literals.
                            sql = "SELECT CD_ORCAMENTO, NR_ORDEM_COMPRA " &
                                  " FROM DBO.TBL_ORCAMENTOS" &
                                  " WHERE NR_ORDEM_COMPRA = '" & Replace(descricao, "'", "''") & "' AND (CD_ENTIDADE = " & Cd_Cliente_Sql & ")" &
                                  " OR " &
                                  " NR_ORDEM_COMPRA LIKE '" & Replace(descricao, "'", "''") & ";%' AND (CD_ENTIDADE = " & Cd_Cliente_Sql & ")" &
                                  " OR " &
                                  " NR_ORDEM_COMPRA LIKE '%;" & Replace(descricao, "'", "''") & "' AND (CD_ENTIDADE = " & Cd_Cliente_Sql & ")" &
                                  " OR " &
                                  " NR_ORDEM_COMPRA LIKE ? AND (CD_ENTIDADE = " & Cd_Cliente_Sql & ")"

                            Dim Cmd_Ordem_Compra As New ADODB.Command
                            Cmd_Ordem_Compra.ActiveConnection = CnBanco
                            Cmd_Ordem_Compra.CommandText = sql
                            ' Fills the '?' in the fourth test with the pattern "%;number;%",
                            ' which finds the number as a middle entry of a list. Its size
                            ' Len(descricao) + 4 fits the number plus the four added characters.
                            Cmd_Ordem_Compra.Parameters.Append(Cmd_Ordem_Compra.CreateParameter("NR_ORDEM_COMPRA", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Len(descricao) + 4, "%;" & descricao & ";%"))
                            ' The recordset takes its connection from the command, which is why
                            ' ActiveConnection is only set on the command.
                            .Open(Cmd_Ordem_Compra, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                            sql = String.Empty

                            If .RecordCount > 0 Then

                                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                                Do While Not .EOF

                                    ' Each matching quote adds one line. A quote that matches
                                    ' several typed numbers is listed once per number.
                                    X_Msg += "Orçamento: " & .Fields("CD_ORCAMENTO").Value & " Numero Ordem de Compra : " & descricao & vbNewLine

                                    X_Ordem_Repetida = True

                                    .MoveNext()

                                Loop

                            End If

                            .Close()
                            Tb_Orçamento_Compra = Nothing

                        End With

                    End If

                Next

            End If

            ' Only one message is shown, after every part has been checked.
            If X_Ordem_Repetida Then

                MsgBox(X_Msg, MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            Verifica_Ordem_Compra = X_Ordem_Repetida

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

#End Region

#Region "Compromissos "

    ''' <summary>
    ''' The existing instance is disposed of first, so each click opens a freshly created agenda.
    ''' frm_Nome is set beforehand to identify this form.
    ''' </summary>
    Private Sub AgendaDeCompromissosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnAgendaCompromissos.Click

        frm_Nome = Me.Name

        If frm_Agenda_Compromissos.IsDisposed = False Then frm_Agenda_Compromissos.Dispose()

        CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 8)

    End Sub

#End Region

#Region "Gerar Contrato"

    Private Sub btnGerarContrato_Click(sender As Object, e As EventArgs) Handles btnGerarContrato.Click

        GerarContrato()

    End Sub

    ''' <summary>
    ''' Works only when lbl_Cod holds a numeric quote code. If the user has X_ALTERAR permission and
    ''' btn_Editar is disabled, it offers to save with Gravar(0) before the checks, so the contract
    ''' form reads the saved data. The decision to save is left to the user, and the contract checks
    ''' run either way.
    ''' </summary>
    Private Sub GerarContrato()

        If IsNumeric(lbl_Cod.Text) Then

            If CBool(TbPermissoes.Fields("X_ALTERAR").Value) AndAlso btn_Editar.Enabled = False Then

                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Gravar(0)

                End If

            End If

            If VerificarPermissaoGerarContrato() Then

                ' Uses the form's default instance, so the same object and its event subscriptions
                ' last between clicks.
                Dim Frm_Gerar_Pedidos = frmOrcamentosGerarContratos

                ' Removing before adding keeps exactly one AtualizarLancamento subscription.
                ' Without it, each click would add another handler and reload the quote once more
                ' per click.
                RemoveHandler Frm_Gerar_Pedidos.GerarContratoFinalizado, AddressOf AtualizarLancamento
                AddHandler Frm_Gerar_Pedidos.GerarContratoFinalizado, AddressOf AtualizarLancamento

                ' Codigo_Pesquisado is the global the contract form reads to know which quote to
                ' use.
                Codigo_Pesquisado = lbl_Cod.Text

                Centra_Detalhamento_Sem_Maximizar(Frm_Gerar_Pedidos, 0)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs when the contract form raises GerarContratoFinalizado and reloads the current quote
    ''' through Localizar, so changes made by contract generation show up.
    ''' </summary>
    Private Sub AtualizarLancamento()

        Codigo_Pesquisado = lbl_Cod.Text

        Localizar()

    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order: finished status, merged quote, services present, and
    ''' status permission. The first check that fails shows its own message and returns False, so
    ''' the user sees only one reason.
    ''' </summary>
    Private Function VerificarPermissaoGerarContrato() As Boolean

        ' Compares the status text with 2 through implicit conversion; the message treats 2 as a
        ' finished quote.
        If ed_Status.Text = 2 Then

            MsgBox("Orçamento Atual Encontra-se Finalizado! Impossível Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False

        End If

        If IsLancamentoMesclado() Then

            MsgBox("Orçamento Mesclado. Impossível Gerar Contrato.", MsgBoxStyle.Information, My.Application.Info.Title)

            Return False

        End If

        If Not VerificarExistemServicosOrcamento() Then

            MsgBox("Orçamento não Possui Serviços. Impossível Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False

        End If

        If Not VerificarSituacaoOrcamentoPermiteGerarContrato() Then

            MsgBox("Situação Atual do Orçamento não Permite Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' The query returns a row with 1 for each service line of the quote in lbl_Cod.
    ''' retornarValorConsulta turns the result into the Boolean returned here, with False passed for
    ''' both of its other arguments.
    ''' </summary>
    Public Function VerificarExistemServicosOrcamento() As Boolean

        Dim sql As New System.Text.StringBuilder

        sql.Append("SELECT 1 ")
        sql.Append("  FROM dbo.TBL_ORCAMENTOS_SERVICOS ")
        sql.Append(String.Format("WHERE CD_ORCAMENTO = {0}", lbl_Cod.Text))

        Return retornarValorConsulta(Of Boolean)(sql.ToString, False, False)

    End Function

    ''' <summary>
    ''' Reads the X_PERMITIR_GERAR_CONTRATO flag of the status currently set on the quote, so
    ''' whether contracts are allowed is configured per status.
    ''' </summary>
    Public Function VerificarSituacaoOrcamentoPermiteGerarContrato() As Boolean

        Dim sql As New System.Text.StringBuilder

        sql.Append("SELECT STATUS_ORDEM_SERVICO.X_PERMITIR_GERAR_CONTRATO ")
        sql.Append("  FROM dbo.TBL_ORCAMENTOS ORCAMENTOS ")
        sql.Append("  JOIN dbo.TBL_STATUS_ORDEM_SERVICO STATUS_ORDEM_SERVICO ")
        sql.Append("    ON ORCAMENTOS.CD_STATUS = STATUS_ORDEM_SERVICO.CD_STATUS ")
        sql.Append(String.Format("WHERE ORCAMENTOS.CD_ORCAMENTO = {0}", lbl_Cod.Text))

        Return retornarValorConsulta(Of Boolean)(sql.ToString, False, False)

    End Function

#End Region

#Region "Tela de Montagem"

    ''' <summary>
    ''' Item-level copy of the header site field handlers, working on txt_obra_item and
    ''' lbl_obra_item.
    ''' </summary>
    Private Sub txt_obra_item_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_obra_item.GotFocus

        ComFocus(Me, txt_obra_item, "Código do Obra.", 1)

    End Sub

    Private Sub txt_obra_item_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_obra_item.LostFocus

        SemFocus(Me, txt_obra_item, 1)

    End Sub

    Private Sub txt_obra_item_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_obra_item.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_obra_item_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_obra_item.KeyDown

        Try

            ' Enter and the search key are tested separately; Enter runs
            ' ValidarCupomFiscalOrcamento, and the search key opens the site search.
            If e.KeyCode = Keys.Enter Then
                ValidarCupomFiscalOrcamento()
            End If

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_obra_item_Click(sender, e)
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the header handler, this one has no txt_DescCampo guard, so any numeric text is
    ''' looked up.
    ''' </summary>
    Private Sub txt_obra_item_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_obra_item.Validating
        Try

            If IsNumeric(txt_obra_item.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."

                System.Windows.Forms.Application.DoEvents()

                Dim Sql As String

                Dim Tb As New ADODB.Recordset
                With Tb

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_obra_item.Text
                    Do
                        Try
                            .Open(Sql, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, -1)
                            Exit Do

                        Catch ex As Exception

                            If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & Sql) Then
                                Continue Do

                            Else
                                Exit Do

                            End If

                        End Try

                    Loop

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_obra_item, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_obra_item.Text = .Fields("DS_OBRA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_obra_item, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb = Nothing
                End With
            Else

                lbl_obra_item.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_obra_item, "", ErrorIconAlignment.MiddleLeft)

            End If

            If pnlLocalRetirada.Visible Then
                If Not txt_PontoRetirada.Enabled Then Exit Sub
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns False when the cost field is visible, or when the logged-in user has
    ''' ComissaoOrcamento and the company and branch configuration has HabilitaComissao on. It
    ''' returns True only when neither holds. For example, with the cost field hidden and the user's
    ''' commission flag off, the result is True whatever the configuration says.
    ''' </summary>
    Private Function ValidarComissao() As Boolean
        Dim X_Comissao_Orcamento As Boolean = _usuarioRepositorio.ObterUsuario(Convert.ToInt32(Codigo_Usuario)).ComissaoOrcamento
        Dim configuracao = _repositorioFaturamento.ObterConfiguracoesOrcamento(Codigo_Empresa, Codigo_Filial)

        If txt_VlCusto.Visible OrElse (X_Comissao_Orcamento AndAlso configuracao.HabilitaComissao = True) Then

            Return False

        Else

            Return True

        End If

    End Function


#End Region

End Class
