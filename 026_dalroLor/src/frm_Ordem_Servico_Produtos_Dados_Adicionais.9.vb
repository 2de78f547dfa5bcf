' Handles field-level input for three operator sections of the additional-data form: Enchimento,
' Aplicacao_Banda and Envelopamento, each with an operator code, exit date, entry and exit hours
' and notes, plus two Envelopamento numbers. Most fields call ComFocus on entry and SemFocus on
' exit, and the operator-code, date, hour and protocol fields pass each typed key through Numeros.
' Operator codes are validated by querying TBL_ENTIDADES over the shared ConexaoBd.CnBanco
' connection and showing DS_ENTIDADE in the paired label, while each search button sets the shared
' frm_Nome before opening frm_PesqEntidades. Date and hour fields go through Format_Data and
' Format_Hora, and a failed check sets e.Cancel so focus stays in the field.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed Enchimento operator code and shows its name in lbl_Operador_Enchimento,
    ''' or keeps focus in the box when no employee row matches.
    ''' </summary>
    Private Sub txt_Operador_Enchimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Enchimento.Validating
        Try
            'Consiste Numerico
            If txt_Operador_Enchimento.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Non-numeric text, for example "abc", clears both the label and any error icon and
            ' then exits without setting e.Cancel, so focus is allowed to leave with that text
            ' still in the box.
            If Not IsNumeric(txt_Operador_Enchimento.Text) Then
                lbl_Operador_Enchimento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                      txt_Operador_Enchimento, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' The status-bar text is set before the query, and nothing in this handler resets it
            ' afterwards.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."

            ' DoEvents processes pending window messages, which lets the status text repaint
            ' before the database call blocks the UI thread.
            Application.DoEvents()

            ' The Recordset is local to this call, and the connection it uses is the shared
            ' ConexaoBd.CnBanco.
            Dim rs As New Recordset
            Dim sSQL As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fetch the rows locally, so RecordCount below
                ' reports the real row count instead of the -1 a server-side forward-only cursor
                ' can return.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The code is concatenated straight into the WHERE clause after the IsNumeric
                ' check. For example, "15" gives "... WHERE CD_ENTIDADE = 15 AND X_FUNCIONARIO =
                ' 1", so only entities flagged with X_FUNCIONARIO = 1 can match.
                sSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Operador_Enchimento.Text & " AND X_FUNCIONARIO = 1"
                ' The current method name and the form name are passed to Abrir_RecordSet together
                ' with rs and the SQL text, and rs is expected to be open when the call returns.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                ' This inner Try has no Catch, so exceptions still reach the outer handler, and
                ' the Finally closes the recordset on both paths.
                Try
                sSQL = String.Empty

                ' Zero rows means the code is not a registered employee. The error icon is shown
                ' and the validation is cancelled, so the user must correct the code or clear it.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Enchimento, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the first returned row is read. Its DS_ENTIDADE becomes the label text,
                    ' and the empty Provider_Erro message removes any earlier error icon.
                    lbl_Operador_Enchimento.Text = .Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Enchimento, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                ' Running Close inside Finally releases the recordset even when reading the field
                ' or setting the error provider throws.
                .Close()
                End Try
            End With
            ' Dropping the reference lets the COM recordset be released once the handler ends.
            rs = Nothing
        Catch ex As Exception
            ' A failure while opening or reading is reported through Trata_Erros with the method
            ' name. e.Cancel is not set here, so focus can still leave the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the entity search for the Enchimento operator field.
    ''' </summary>
    Private Sub btn_Operador_Enchimento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Enchimento.Click
        Try
            ' All three operator buttons open the same frm_PesqEntidades. Each one writes a
            ' different suffix into the shared frm_Nome first, for example
            ' frm_Ordem_Servico_Produtos_Dados_Adicionais_Operador_Enchimento, so this value must
            ' be assigned before Centra_Pesquisa runs.
            frm_Nome = Me.Name & "_Operador_Enchimento"
            ' The search is opened with the "frm_Clientes" argument and two False flags, and these
            ' are the same arguments used by the other two operator buttons.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus receives the form, the control and its prompt text. The last argument is 0 for the
    ''' date, hour and notes fields, and 1 for the operator and number fields.
    ''' </summary>
    Private Sub txt_DtSaida_Enchimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Enchimento.GotFocus
        Call ComFocus(Me, txt_DtSaida_Enchimento, "Data de Saída.", 0)
    End Sub
    ''' <summary>
    ''' SemFocus is called with 1 for every field in this form.
    ''' </summary>
    Private Sub txt_DtSaida_Enchimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Enchimento.LostFocus
        Call SemFocus(Me, txt_DtSaida_Enchimento, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is converted to its code, passed to Numeros, and replaced by the
    ''' character Numeros returns. This filters keys before they reach the text box.
    ''' </summary>
    Private Sub txt_DtSaida_Enchimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Enchimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank or all-space date is accepted without any check, so the field is optional.
    ''' </summary>
    Private Sub txt_DtSaida_Enchimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Enchimento.Validating
        Try
            If Trim(txt_DtSaida_Enchimento.Text) = "" Then Exit Sub
            ' Format_Data receives the control and its current text. A False result cancels
            ' validation and keeps focus in the box, and a True result clears the error icon.
            If Not Format_Data(txt_DtSaida_Enchimento, txt_DtSaida_Enchimento.Text) Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
txt_DtSaida_Enchimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Entry-hour field of the Enchimento section. It uses the same prompt, key filter and
    ''' blank-is-allowed rule as the date field.
    ''' </summary>
    Private Sub txt_HrEntrada_Enchimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Enchimento.GotFocus
        Call ComFocus(Me, txt_HrEntrada_Enchimento, "Hora de Entrada.", 0)
    End Sub
    Private Sub txt_HrEntrada_Enchimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Enchimento.LostFocus
        Call SemFocus(Me, txt_HrEntrada_Enchimento, 1)
    End Sub
    Private Sub txt_HrEntrada_Enchimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Enchimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank hour is skipped. Otherwise a False result from Format_Hora cancels validation.
    ''' </summary>
    Private Sub txt_HrEntrada_Enchimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Enchimento.Validating
        Try
            If Trim(txt_HrEntrada_Enchimento.Text) = "" Then Exit Sub
            ' Unlike the date handlers, success here does not call Provider_Erro.
            If Not Format_Hora(txt_HrEntrada_Enchimento, txt_HrEntrada_Enchimento.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The exit-hour field follows the same pattern as the entry hour.
    ''' </summary>
    Private Sub txt_HrSaida_Enchimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Enchimento.GotFocus
        Call ComFocus(Me, txt_HrSaida_Enchimento, "Hora de Saida.", 0)
    End Sub
    Private Sub txt_HrSaida_Enchimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Enchimento.LostFocus
        Call SemFocus(Me, txt_HrSaida_Enchimento, 1)
    End Sub
    Private Sub txt_HrSaida_Enchimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Enchimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank exit hour is allowed, and otherwise the text must pass Format_Hora.
    ''' </summary>
    Private Sub txt_HrSaida_Enchimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Enchimento.Validating
        Try
            If Trim(txt_HrSaida_Enchimento.Text) = "" Then Exit Sub
            If Not Format_Hora(txt_HrSaida_Enchimento, txt_HrSaida_Enchimento.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The notes field has only the focus prompts and no KeyPress handler, so any character can be
    ''' typed.
    ''' </summary>
    Private Sub txt_Obs_Enchimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Enchimento.GotFocus
        Call ComFocus(Me, txt_Obs_Enchimento, "Observações.", 0)
    End Sub
    Private Sub txt_Obs_Enchimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Enchimento.LostFocus
        Call SemFocus(Me, txt_Obs_Enchimento, 1)
    End Sub

    ''' <summary>
    ''' The Aplicacao_Banda operator code uses 1 as the last ComFocus argument, the same value used
    ''' by the other code fields.
    ''' </summary>
    Private Sub txt_Operador_Aplicacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Aplicacao_Banda.GotFocus
        Call ComFocus(Me, txt_Operador_Aplicacao_Banda, "Código Operador Aplicação.", 1)
    End Sub
    Private Sub txt_Operador_Aplicacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Aplicacao_Banda.LostFocus
        Call SemFocus(Me, txt_Operador_Aplicacao_Banda, 1)
    End Sub
    ''' <summary>
    ''' Applies the same Numeros key filter as the other code fields.
    ''' </summary>
    Private Sub txt_Operador_Aplicacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Aplicacao_Banda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Pressing the key whose code equals Cd_Campo_Pesq opens the same search as clicking the
    ''' button, because the click handler is called directly with this sender and e.
    ''' </summary>
    Private Sub txt_Operador_Aplicacao_Banda_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Aplicacao_Banda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Operador_Aplicacao_Banda_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the Enchimento operator lookup but targets txt_Operador_Aplicacao_Banda and
    ''' lbl_Operador_Aplicacao_Banda. Text equal to Variaveis.txt_DescCampo skips the check
    ''' entirely.
    ''' </summary>
    Private Sub txt_Operador_Aplicacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Aplicacao_Banda.Validating
        Try
            'Consiste Numerico
            If txt_Operador_Aplicacao_Banda.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Non-numeric text clears the label and the error icon and then exits without
            ' cancelling validation.
            If Not IsNumeric(txt_Operador_Aplicacao_Banda.Text) Then
                lbl_Operador_Aplicacao_Banda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                      txt_Operador_Aplicacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."

            ' DoEvents lets the "Pesquisando Operador" status text repaint before the query runs.
            Application.DoEvents()

            Dim rs As New Recordset
            Dim sSQL As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used so that RecordCount returns the actual number of
                ' matching rows.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' For example, "7" gives "... WHERE CD_ENTIDADE = 7 AND X_FUNCIONARIO = 1", which
                ' matches only employee entities.
                sSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Operador_Aplicacao_Banda.Text & " AND X_FUNCIONARIO = 1"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' No match shows an error icon and sets e.Cancel, so the user cannot leave the
                ' field with an unknown code.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Aplicacao_Banda, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The first row's DS_ENTIDADE is shown in the label, and the error icon is
                    ' cleared.
                    lbl_Operador_Aplicacao_Banda.Text = .Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Aplicacao_Banda, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed here on the success path. If an exception is thrown
                ' first, control goes straight to the outer Catch.
                .Close()
            End With
            rs = Nothing
        Catch ex As Exception
            ' Reports the error with the method name. Focus is not held in the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The suffix _Operador_Aplicacao_Banda distinguishes this search from the other two operator
    ''' searches that share frm_Nome and frm_PesqEntidades.
    ''' </summary>
    Private Sub btn_Operador_Aplicacao_Banda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Aplicacao_Banda.Click
        Try
            frm_Nome = Me.Name & "_Operador_Aplicacao_Banda"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Aplicacao_Banda exit date follows the same prompt, key filter and validation rules as
    ''' the Enchimento date.
    ''' </summary>
    Private Sub txt_DtSaida_Aplicacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Aplicacao_Banda.GotFocus
        Call ComFocus(Me, txt_DtSaida_Aplicacao_Banda, "Data de Saída.", 0)
    End Sub
    Private Sub txt_DtSaida_Aplicacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Aplicacao_Banda.LostFocus
        Call SemFocus(Me, txt_DtSaida_Aplicacao_Banda, 1)
    End Sub
    Private Sub txt_DtSaida_Aplicacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Aplicacao_Banda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank date passes. Otherwise a False result from Format_Data cancels validation, and a
    ''' True result clears the error icon.
    ''' </summary>
    Private Sub txt_DtSaida_Aplicacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Aplicacao_Banda.Validating
        Try
            If Trim(txt_DtSaida_Aplicacao_Banda.Text) = "" Then Exit Sub
            If Not Format_Data(txt_DtSaida_Aplicacao_Banda, txt_DtSaida_Aplicacao_Banda.Text) Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
txt_DtSaida_Aplicacao_Banda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Aplicacao_Banda entry hour uses the same pattern as the Enchimento hour fields.
    ''' </summary>
    Private Sub txt_HrEntrada_Aplicacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Aplicacao_Banda.GotFocus
        Call ComFocus(Me, txt_HrEntrada_Aplicacao_Banda, "Hora de Entrada.", 0)
    End Sub
    Private Sub txt_HrEntrada_Aplicacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Aplicacao_Banda.LostFocus
        Call SemFocus(Me, txt_HrEntrada_Aplicacao_Banda, 1)
    End Sub
    Private Sub txt_HrEntrada_Aplicacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Aplicacao_Banda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank hour passes. A False result from Format_Hora sets e.Cancel.
    ''' </summary>
    Private Sub txt_HrEntrada_Aplicacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Aplicacao_Banda.Validating
        Try
            If Trim(txt_HrEntrada_Aplicacao_Banda.Text) = "" Then Exit Sub
            If Not Format_Hora(txt_HrEntrada_Aplicacao_Banda, txt_HrEntrada_Aplicacao_Banda.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Aplicacao_Banda exit hour.
    ''' </summary>
    Private Sub txt_HrSaida_Aplicacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Aplicacao_Banda.GotFocus
        Call ComFocus(Me, txt_HrSaida_Aplicacao_Banda, "Hora de Saida.", 0)
    End Sub
    Private Sub txt_HrSaida_Aplicacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Aplicacao_Banda.LostFocus
        Call SemFocus(Me, txt_HrSaida_Aplicacao_Banda, 1)
    End Sub
    Private Sub txt_HrSaida_Aplicacao_Banda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Aplicacao_Banda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The same optional-hour validation used by the other hour fields.
    ''' </summary>
    Private Sub txt_HrSaida_Aplicacao_Banda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Aplicacao_Banda.Validating
        Try
            If Trim(txt_HrSaida_Aplicacao_Banda.Text) = "" Then Exit Sub
            If Not Format_Hora(txt_HrSaida_Aplicacao_Banda, txt_HrSaida_Aplicacao_Banda.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Aplicacao_Banda notes field has focus prompts only and no key filter.
    ''' </summary>
    Private Sub txt_Obs_Aplicacao_Banda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Aplicacao_Banda.GotFocus
        Call ComFocus(Me, txt_Obs_Aplicacao_Banda, "Observações.", 0)
    End Sub
    Private Sub txt_Obs_Aplicacao_Banda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Aplicacao_Banda.LostFocus
        Call SemFocus(Me, txt_Obs_Aplicacao_Banda, 1)
    End Sub

    ''' <summary>
    ''' The Envelopamento operator code is prompted with 1, like the other code fields.
    ''' </summary>
    Private Sub txt_Operador_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Envelopamento.GotFocus
        Call ComFocus(Me, txt_Operador_Envelopamento, "Código Operador Envelopamento.", 1)
    End Sub
    Private Sub txt_Operador_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Envelopamento.LostFocus
        Call SemFocus(Me, txt_Operador_Envelopamento, 1)
    End Sub
    ''' <summary>
    ''' Each key is passed through Numeros before it is inserted.
    ''' </summary>
    Private Sub txt_Operador_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The Cd_Campo_Pesq key acts as a shortcut for the Envelopamento search button.
    ''' </summary>
    Private Sub txt_Operador_Envelopamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Envelopamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Operador_Envelopamento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Envelopamento operator lookup, with the same rules as the other two: the txt_DescCampo text
    ''' is skipped, non-numeric text is let through uncancelled, and an unknown code cancels
    ''' validation.
    ''' </summary>
    Private Sub txt_Operador_Envelopamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Envelopamento.Validating
        Try
            'Consiste Numerico
            If txt_Operador_Envelopamento.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Non-numeric text empties lbl_Operador_Envelopamento and clears the error icon
            ' without holding focus.
            If Not IsNumeric(txt_Operador_Envelopamento.Text) Then
                lbl_Operador_Envelopamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                      txt_Operador_Envelopamento, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."

            ' DoEvents lets the status bar repaint before the blocking query.
            Application.DoEvents()

            Dim rs As New Recordset
            Dim sSQL As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps RecordCount accurate for the zero-row test below.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Matches only entities whose X_FUNCIONARIO equals 1 and whose CD_ENTIDADE equals
                ' the typed number.
                sSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Operador_Envelopamento.Text & " AND X_FUNCIONARIO = 1"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)
                sSQL = String.Empty

                ' An empty result marks the field in error and cancels validation.
                If .RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Envelopamento, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The found description is shown, and any error icon is removed.
                    lbl_Operador_Envelopamento.Text = .Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                          txt_Operador_Envelopamento, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' Close runs only when no exception was thrown above.
                .Close()
            End With
            rs = Nothing
        Catch ex As Exception
            ' Errors are reported through Trata_Erros, and validation is not cancelled.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets frm_Nome to the Envelopamento suffix and then opens the shared entity search.
    ''' </summary>
    Private Sub btn_Operador_Envelopamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Envelopamento.Click
        Try
            frm_Nome = Me.Name & "_Operador_Envelopamento"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Envelopamento exit date uses the same rules as the other two sections' dates.
    ''' </summary>
    Private Sub txt_DtSaida_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Envelopamento.GotFocus
        Call ComFocus(Me, txt_DtSaida_Envelopamento, "Data de Saída.", 0)
    End Sub
    Private Sub txt_DtSaida_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Envelopamento.LostFocus
        Call SemFocus(Me, txt_DtSaida_Envelopamento, 1)
    End Sub
    Private Sub txt_DtSaida_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank date passes. Format_Data must return True to clear the error icon, and a False
    ''' result cancels validation.
    ''' </summary>
    Private Sub txt_DtSaida_Envelopamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Envelopamento.Validating
        Try
            If Trim(txt_DtSaida_Envelopamento.Text) = "" Then Exit Sub
            If Not Format_Data(txt_DtSaida_Envelopamento, txt_DtSaida_Envelopamento.Text) Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
txt_DtSaida_Envelopamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Envelopamento entry hour.
    ''' </summary>
    Private Sub txt_HrEntrada_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Envelopamento.GotFocus
        Call ComFocus(Me, txt_HrEntrada_Envelopamento, "Hora de Entrada.", 0)
    End Sub
    Private Sub txt_HrEntrada_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Envelopamento.LostFocus
        Call SemFocus(Me, txt_HrEntrada_Envelopamento, 1)
    End Sub
    Private Sub txt_HrEntrada_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' A blank hour passes, and otherwise Format_Hora decides whether validation is cancelled.
    ''' </summary>
    Private Sub txt_HrEntrada_Envelopamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Envelopamento.Validating
        Try
            If Trim(txt_HrEntrada_Envelopamento.Text) = "" Then Exit Sub
            If Not Format_Hora(txt_HrEntrada_Envelopamento, txt_HrEntrada_Envelopamento.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Envelopamento exit hour.
    ''' </summary>
    Private Sub txt_HrSaida_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Envelopamento.GotFocus
        Call ComFocus(Me, txt_HrSaida_Envelopamento, "Hora de Saida.", 0)
    End Sub
    Private Sub txt_HrSaida_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Envelopamento.LostFocus
        Call SemFocus(Me, txt_HrSaida_Envelopamento, 1)
    End Sub
    Private Sub txt_HrSaida_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Uses the same optional-hour check as the entry hour.
    ''' </summary>
    Private Sub txt_HrSaida_Envelopamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Envelopamento.Validating
        Try
            If Trim(txt_HrSaida_Envelopamento.Text) = "" Then Exit Sub
            If Not Format_Hora(txt_HrSaida_Envelopamento, txt_HrSaida_Envelopamento.Text) Then e.Cancel = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The Envelopamento notes field accepts any character, because it has no KeyPress handler.
    ''' </summary>
    Private Sub txt_Obs_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Envelopamento.GotFocus
        Call ComFocus(Me, txt_Obs_Envelopamento, "Observações.", 0)
    End Sub
    Private Sub txt_Obs_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Envelopamento.LostFocus
        Call SemFocus(Me, txt_Obs_Envelopamento, 1)
    End Sub

    ''' <summary>
    ''' The protocol number is prompted with 1 and filtered through Numeros, but it has no
    ''' Validating handler, so its content is not checked when focus leaves.
    ''' </summary>
    Private Sub txt_NrProt_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrProt_Envelopamento.GotFocus
        Call ComFocus(Me, txt_NrProt_Envelopamento, "Prot. Envelopamento.", 1)
    End Sub
    Private Sub txt_NrProt_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrProt_Envelopamento.LostFocus
        Call SemFocus(Me, txt_NrProt_Envelopamento, 1)
    End Sub
    Private Sub txt_NrProt_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrProt_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The envelope number has only focus prompts, with no key filter and no validation.
    ''' </summary>
    Private Sub txt_NrEnv_Envelopamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEnv_Envelopamento.GotFocus
        Call ComFocus(Me, txt_NrEnv_Envelopamento, "Env. Envelopamento.", 1)
    End Sub
    Private Sub txt_NrEnv_Envelopamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEnv_Envelopamento.LostFocus
        Call SemFocus(Me, txt_NrEnv_Envelopamento, 1)
    End Sub

End Class
