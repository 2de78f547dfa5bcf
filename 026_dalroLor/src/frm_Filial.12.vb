' Event handlers for a form's code entry boxes: a price table, an accounting account, two
' accounting histories, a current account, a warehouse code and a web service URL. Each code box
' follows one cycle. Focus changes call ComFocus and SemFocus, and every typed character is passed
' through Numeros. The key held in Variaveis.Cd_Campo_Pesq fires the paired button, which stores a
' caller tag in Variaveis.frm_Nome and then opens a search form through Centra_Pesquisa. On
' Validating, the code is looked up with ADODB over ConexaoBd.CnBanco, and either the description
' is copied into the paired label or the box is flagged on frm_Principal.ErrorProvider. Exceptions
' are reported through Trata_Erros with the failing method's name.
Imports ADODB
Imports System.Reflection

Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.BibliotecasRepositorio

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ' Mode passed to ComFocus/SemFocus: lookup hint / white back colour.
    Private Enum TextAlign
        ''' <summary>
        ''' Only member of the enum; its value 1 is what every handler below passes as the fourth
        ''' argument of ComFocus and the third of SemFocus.
        ''' </summary>
        left = 1
    End Enum

    ''' <summary>
    ''' Opens the change-log search only when txt_Codigo holds a numeric value, so an empty or
    ''' non-numeric code does nothing.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            ' The form name is stored in Variaveis.frm_Nome before the search opens, because the
            ' search form receives no reference to this form in the call itself.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The hint text and the alignment mode go to ComFocus; the matching LostFocus handler calls
    ''' SemFocus with the same mode.
    ''' </summary>
    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", TextAlign.left)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, TextAlign.left)
    End Sub

    ''' <summary>
    ''' A shortcut for the search button: only the key code stored in Variaveis.Cd_Campo_Pesq
    ''' triggers it, and all other keys pass through untouched.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Each character's code is converted to an integer, mapped by Numeros, and converted back to a
    ''' char that replaces the typed key. Whatever Numeros returns for a code is what actually
    ''' reaches the box.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed price table code to its description on leaving the box. If no active row
    ''' matches, setting e.Cancel keeps focus in the box. Empty or non-numeric text takes the Else
    ''' branch, which clears the label and the error, so it passes validation.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the lookup entirely, leaving the label
            ' and any error icon as they were.
            If txt_Tabela_Preco.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tabela_Preco.Text) Then
                ' Application.DoEvents lets the status bar message repaint before the synchronous
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset

                With rst
                    ' Setting a client-side cursor before opening makes RecordCount a real row
                    ' count, which the zero check below depends on.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is concatenated as a bare number. For example, text 12 gives WHERE
                    ' CD_TABELA_PRECO = 12 AND X_ATIVO = 1, so inactive tables count as not found.
                    Dim Situacao As String = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Situacao)

                    Situacao = String.Empty

                    ' A count of zero marks the box with an error and cancels validation.
                    ' Otherwise the first row's description fills the label and the error is
                    ' cleared by passing an empty message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released only on this path; an exception raised
                    ' earlier jumps straight to the Catch block.
                    .Close()
                    rst = Nothing

                End With

            Else

                lbl_Tabela_Preco.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Tags the caller with the bare form name, unlike the other buttons, which append a suffix,
    ''' before opening the price table search.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            Variaveis.frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_CTB_PagamentosAVista_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_PagamentosAVista.GotFocus
        ' The hint passed here mentions discount payments, while the box and its status message
        ' concern the cash-payment accounting account.
        ComFocus(Me, txt_Conta_CTB_PagamentosAVista, "Código da Conta Contábil Descontos de Pagamentos.", TextAlign.left)
    End Sub

    Private Sub txt_Conta_CTB_PagamentosAVista_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_PagamentosAVista.LostFocus
        SemFocus(Me, txt_Conta_CTB_PagamentosAVista, TextAlign.left)
    End Sub

    Private Sub txt_Conta_CTB_PagamentosAVista_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_PagamentosAVista.KeyDown
        Try
            ' A single-line If: only the search key opens the account search; any exception goes
            ' to Trata_Erros.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_CTB_PagamentosAVista_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Conta_CTB_PagamentosAVista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_PagamentosAVista.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same validation cycle as the price table, but the lookup runs against the chart of accounts.
    ''' </summary>
    Private Sub txt_Conta_CTB_PagamentosAVista_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_PagamentosAVista.Validating
        Try
            If txt_Conta_CTB_PagamentosAVista.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_CTB_PagamentosAVista.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Pagto. Descontos."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Besides the account code, the query filters on the current company from
                    ' Variaveis.Codigo_Empresa and on X_TIPO = 0, so an existing account of
                    ' another company or type is reported as not found. It has no X_ATIVO filter.
                    Dim Situacao As String = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_PagamentosAVista.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_TIPO = 0"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Situacao)

                    Situacao = String.Empty

                    ' A zero count flags the box and cancels, keeping focus until a matching code,
                    ' the Variaveis.txt_DescCampo text or a non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_PagamentosAVista, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Conta_CTB_PagamentosAVista.Text = .Fields("DS_CONTA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_PagamentosAVista, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst = Nothing

                End With

            Else

                lbl_Conta_CTB_PagamentosAVista.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_PagamentosAVista, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The "_Pagamentos_AVista" suffix on the form name lets this account search be told apart from
    ''' other chart-of-accounts searches started from this form.
    ''' </summary>
    Private Sub btn_Conta_CTB_PagamentosAVista_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_PagamentosAVista.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Pagamentos_AVista"

            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Historico_Adiantamento_Rec_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Adiantamento_Rec.GotFocus
        ' No alignment argument is passed here, so whatever default ComFocus declares for that
        ' parameter applies; LostFocus still passes TextAlign.left.
        ComFocus(Me, txt_Historico_Adiantamento_Rec, "Código do Histórico Adiantamento de Recebimentos.")
    End Sub

    Private Sub txt_Historico_Adiantamento_Rec_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Adiantamento_Rec.LostFocus
        SemFocus(Me, txt_Historico_Adiantamento_Rec, TextAlign.left)
    End Sub

    ''' <summary>
    ''' Unlike the other KeyDown handlers, this one has no Try block, so an exception from the
    ''' button handler's own flow is not caught here.
    ''' </summary>
    Private Sub txt_Historico_Adiantamento_Rec_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Adiantamento_Rec.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Historico_Adiantamento_Rec_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' This one handler also serves txtContaCorrenteAdiantamento.KeyPress, so changing it changes
    ''' both boxes.
    ''' </summary>
    Private Sub txt_Historico_Adiantamento_Rec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Adiantamento_Rec.KeyPress, txtContaCorrenteAdiantamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The only validator here that treats an empty box as an error. It sets the icon but does not
    ''' set e.Cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_Historico_Adiantamento_Rec_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Adiantamento_Rec.Validating
        Try
            ' The empty check runs before the Variaveis.txt_DescCampo comparison, so an empty box
            ' always shows the required-field message.
            If txt_Historico_Adiantamento_Rec.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Rec, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                ' Reassigns the same empty text and then leaves, so no lookup runs and the label
                ' keeps its previous value.
                txt_Historico_Adiantamento_Rec.Text = ""

                Exit Sub
            End If

            If txt_Historico_Adiantamento_Rec.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico_Adiantamento_Rec.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Rec. Descontos."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Histories must be active (X_ATIVO = 1). For example, code 7 gives WHERE
                    ' CD_HISTORICO = 7 AND X_ATIVO = 1.
                    Dim Situacao As String = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Adiantamento_Rec.Text & " AND X_ATIVO = 1"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Situacao)

                    Situacao = String.Empty

                    ' A zero count shows a history-specific message and cancels. A hit fills
                    ' lbl_Historico_Adiantamento_Rec from DS_HISTORICO and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Rec, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Historico_Adiantamento_Rec.Text = .Fields("DS_HISTORICO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Rec, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst = Nothing

                End With

            Else

                ' Reached only for non-empty, non-numeric text, because empty text already left at
                ' the first check.
                lbl_Historico_Adiantamento_Rec.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_Rec, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic frm_PesqPadrao with the argument "frm_Contabil_Historicos". The suffix on
    ''' frm_Nome is what separates this caller from the return-history button, which uses the same
    ''' form and argument.
    ''' </summary>
    Private Sub btn_Historico_Adiantamento_Rec_Click(sender As Object, e As EventArgs) Handles btn_Historico_Adiantamento_Rec.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Recebimentos_Adiantamento_Historicos"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_URLWebService_GotFocus(sender As Object, e As EventArgs) Handles txt_URLWebService.GotFocus
        ' The URL box passes no alignment to ComFocus, but its LostFocus passes TextAlign.left to
        ' SemFocus.
        ComFocus(Me, txt_URLWebService, "Endereço URL WebService.")
    End Sub

    Private Sub txt_URLWebService_LostFocus(sender As Object, e As EventArgs) Handles txt_URLWebService.LostFocus
        SemFocus(Me, txt_URLWebService, TextAlign.left)
    End Sub

    ''' <summary>
    ''' Hands the URL text to Process.Start, which opens it with the shell's default handler. Text
    ''' that is blank after Trim is ignored, and a start failure is reported through Trata_Erros.
    ''' </summary>
    Private Sub btn_Testar_URL_WS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Testar_URL_WS.Click
        Try
            If Trim(txt_URLWebService.Text) <> "" Then
                ' The untrimmed text is what gets started, so surrounding spaces reach
                ' Process.Start as typed.
                System.Diagnostics.Process.Start(txt_URLWebService.Text)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub txt_Conta_Corrente_Devolucao_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Devolucao.GotFocus
        ' Same focus pattern as the price table box, with its own hint text.
        ComFocus(Me, txt_Conta_Corrente_Devolucao, "Código da Conta Corrente de Devolução.", TextAlign.left)
    End Sub

    Private Sub txt_Conta_Corrente_Devolucao_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Devolucao.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Devolucao, TextAlign.left)
    End Sub

    Private Sub txt_Conta_Corrente_Devolucao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Devolucao.KeyDown
        Try
            ' The search key opens the current account search; other keys are left alone.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Corrente_Devolucao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Devolucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Devolucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the return current account. Text matching Variaveis.txt_DescCampo is skipped, and
    ''' non-numeric text clears the label and the error.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Devolucao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Devolucao.Validating
        Try
            If txt_Conta_Corrente_Devolucao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Corrente_Devolucao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Devolução."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                ' Situacao is declared before the With block here and assigned below, which
                ' behaves the same as declaring it at its first use.
                Dim Situacao As String = ""

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the other lookups, this query has neither an X_ATIVO nor a company
                    ' filter, so any existing current account code is accepted.
                    Situacao = "SELECT DS_CONTA_CORRENTE" &
                                   " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE" &
                                   " WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Devolucao.Text

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Situacao)

                    Situacao = String.Empty

                    ' A zero count flags and cancels; otherwise DS_CONTA_CORRENTE fills the label
                    ' and the error is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Devolucao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente_Devolucao.Text = .Fields("DS_CONTA_CORRENTE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Devolucao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst = Nothing

                End With

            Else

                lbl_Conta_Corrente_Devolucao.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Devolucao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Devolucao_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Devolucao.Click
        Try
            ' The "_Devolucao" suffix marks this current account search as started from the
            ' return-account field.
            Variaveis.frm_Nome = Me.Name & "_Devolucao"

            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Historico_Devolucao_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Devolucao.GotFocus
        ' The hint is shown without an alignment argument, matching the other history box.
        ComFocus(Me, txt_Historico_Devolucao, "Código do Histórico de Devoluções.")
    End Sub

    Private Sub txt_Historico_Devolucao_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Devolucao.LostFocus
        SemFocus(Me, txt_Historico_Devolucao, TextAlign.left)
    End Sub

    ''' <summary>
    ''' The search key reuses the button handler, so the keyboard and the mouse take the same path.
    ''' </summary>
    Private Sub txt_Historico_Devolucao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Devolucao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Historico_Devolucao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Historico_Devolucao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Devolucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the return history with the same active-only rule as the advance history, but an
    ''' empty box simply clears the label instead of raising a required-field error.
    ''' </summary>
    Private Sub txt_Historico_Devolucao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Devolucao.Validating
        Try
            If txt_Historico_Devolucao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico_Devolucao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico de Devolução."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim Situacao As String = ""

                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Same table and X_ATIVO = 1 filter as the advance history lookup, so both
                    ' fields accept the same set of codes.
                    Situacao = "SELECT DS_HISTORICO" &
                                   " FROM DBO.TBL_CONTABIL_HISTORICO" &
                                   " WHERE CD_HISTORICO = " & txt_Historico_Devolucao.Text & " AND X_ATIVO = 1"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Situacao)

                    Situacao = String.Empty

                    ' A zero count keeps focus through e.Cancel; a hit copies DS_HISTORICO into
                    ' lbl_Historico_Devolucao.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Devolucao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Historico_Devolucao.Text = .Fields("DS_HISTORICO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Devolucao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst = Nothing

                End With

            Else

                lbl_Historico_Devolucao.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Devolucao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shares frm_PesqPadrao and the "frm_Contabil_Historicos" argument with the advance history
    ''' button; only the "_Historico_Devolucao" suffix on frm_Nome differs.
    ''' </summary>
    Private Sub btn_Historico_Devolucao_Click(sender As Object, e As EventArgs) Handles btn_Historico_Devolucao.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Historico_Devolucao"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ' The warehouse box gets the hint with no alignment argument; its LostFocus passes
        ' TextAlign.left.
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.")
    End Sub

    ''' <summary>
    ''' The search key opens the warehouse search through the button handler, and exceptions are
    ''' routed to Trata_Erros.
    ''' </summary>
    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same Numeros character mapping as the other code boxes.
    ''' </summary>
    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Declared after KeyPress but handled the same way as the other boxes' LostFocus events; the
    ''' order of declaration has no effect on which events fire.
    ''' </summary>
    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, TextAlign.left)
    End Sub
End Class
