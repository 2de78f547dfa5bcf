' Handles the text-box events of the additional-data form for an order's products, where operator
' codes, dates, times, counters and notes are entered for several stages. Every focus change goes
' through ComFocus and SemFocus, and most keystrokes pass through the Numeros filter. Operator
' codes are checked on Validating with a query on DBO.TBL_ENTIDADES restricted to X_FUNCIONARIO =
' 1, and the found DS_ENTIDADE is shown in the matching label. Date and time boxes are checked by
' Format_Data and Format_Hora. Each operator lookup button, and the search key in its box, sets
' the shared frm_Nome before calling Centra_Pesquisa.
Imports ADODB

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

#Region "Campos - Textbox"
    ''' <summary>
    ''' Converts the typed character to its code (typing "5" gives 53), passes it to Numeros, and
    ''' converts the result back to a Char that replaces the keystroke. Every KeyPress handler in
    ''' this file uses this same line.
    ''' </summary>
    Private Sub txt_NrEnv_Envelopamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEnv_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Across these handlers, ComFocus gets the form, the box, a hint text and a last argument.
    ''' That argument is 1 for code and number boxes and 0 for date, time and observation boxes, so
    ''' keep that pattern when adding a field.
    ''' </summary>
    Private Sub txt_NrAR_Envelopamento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrAR_Envelopamento.GotFocus
        ComFocus(Me, txt_NrAR_Envelopamento, "AR. Envelopamento.", 1)
    End Sub

    ''' <summary>
    ''' SemFocus is called with 1 for every box in this file, whatever value its ComFocus call used.
    ''' </summary>
    Private Sub txt_NrAR_Envelopamento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAR_Envelopamento.LostFocus
        SemFocus(Me, txt_NrAR_Envelopamento, 1)
    End Sub

    Private Sub txt_NrAR_Envelopamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrAR_Envelopamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The montagem operator box is the first of three operator boxes with identical handler sets.
    ''' Only the controls, the hint and the frm_Nome suffix differ between them.
    ''' </summary>
    Private Sub txt_Operador_Montagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Montagem.GotFocus
        ComFocus(Me, txt_Operador_Montagem, "Código Operador Montagem.", 1)
    End Sub

    Private Sub txt_Operador_Montagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Montagem.LostFocus
        SemFocus(Me, txt_Operador_Montagem, 1)
    End Sub

    Private Sub txt_Operador_Montagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Montagem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' When the pressed key equals Variaveis.Cd_Campo_Pesq, the button's Click handler is called
    ''' directly. The keyboard and the button therefore share one search path, and its exception
    ''' handling applies to both.
    ''' </summary>
    Private Sub txt_Operador_Montagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Montagem.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Operador_Montagem_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the typed operator code and fills lbl_Operador_Montagem with its description. Any
    ''' code that is not found keeps focus in the box through e.Cancel.
    ''' </summary>
    Private Sub txt_Operador_Montagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Montagem.Validating
        Try
            ' When the box still holds the shared txt_DescCampo value, the handler returns before
            ' any query or label change, so that text is never treated as a code.
            If txt_Operador_Montagem.Text = txt_DescCampo Then Exit Sub

            ' Only text that IsNumeric accepts reaches the database. For example, "12" is queried,
            ' while "" or "abc" go to the Else branch.
            If IsNumeric(txt_Operador_Montagem.Text) Then

                ' The status text is set first, and Application.DoEvents processes pending window
                ' messages so the message can repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim rstDados As New ADODB.Recordset
                Dim strSQL As String
                ' rst1 starts as a second reference to the same Recordset object, so settings made
                ' through rst1 apply to rstDados as well.
                Dim rst1 = rstDados

                ' A client-side cursor is set before opening, which gives RecordCount the real row
                ' count. The zero-row test below depends on that count.
                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' For the input "12", the query becomes "... WHERE CD_ENTIDADE = 12 AND
                ' X_FUNCIONARIO = 1". It returns a row only for an entity with that code whose
                ' X_FUNCIONARIO is 1.
                strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                            "FROM DBO.TBL_ENTIDADES " & _
                           "WHERE CD_ENTIDADE = " & txt_Operador_Montagem.Text & " " & _
                               "AND X_FUNCIONARIO = 1"
                ' Abrir_RecordSet gets the current method name, this form's Name, 0, the recordset
                ' and the SQL text to run.
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, rstDados, strSQL)

                strSQL = String.Empty

                ' With no matching row, the ErrorProvider shows the message beside the box.
                ' e.Cancel = True then stops focus from leaving the box until the code is changed.
                If rst1.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Montagem, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' On a match, the first row's DS_ENTIDADE goes into the label, and the
                    ' ErrorProvider text is set to an empty string.
                    lbl_Operador_Montagem.Text = rst1.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Montagem, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and both references are set to Nothing, only on the path
                ' where no exception was raised.
                rst1.Close()
                rstDados = Nothing
                rst1 = Nothing
            Else
                ' Non-numeric text, including a blank box, clears the label and the error text
                ' without cancelling. Leaving the operator empty is therefore accepted.
                lbl_Operador_Montagem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Montagem, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operador_Montagem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Montagem.Click
        Try
            ' frm_Nome is set to this form's Name plus "_Operador_Montagem" before Centra_Pesquisa
            ' is called. The value is therefore already in place when frm_PesqEntidades is passed
            ' with "frm_Clientes" and two False flags.
            frm_Nome = Me.Name & "_Operador_Montagem"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Date and time boxes pass 0 as the last ComFocus argument, while the code and number boxes
    ''' pass 1.
    ''' </summary>
    Private Sub txt_DtSaida_Montagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Montagem.GotFocus
        ComFocus(Me, txt_DtSaida_Montagem, "Data de Saída.", 0)
    End Sub

    Private Sub txt_DtSaida_Montagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Montagem.LostFocus
        SemFocus(Me, txt_DtSaida_Montagem, 1)
    End Sub

    ''' <summary>
    ''' Dates are typed through the same Numeros filter as the numeric codes. Format_Data then works
    ''' on whatever text that filter let through.
    ''' </summary>
    Private Sub txt_DtSaida_Montagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Montagem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the montagem exit date, but only when something has been typed.
    ''' </summary>
    Private Sub txt_DtSaida_Montagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Montagem.Validating
        Try
            ' A blank or whitespace-only box returns early, so an empty date is accepted with no
            ' error and no cancel.
            If Trim(txt_DtSaida_Montagem.Text) = "" Then Exit Sub

            ' Format_Data gets the box and its text. A False result cancels validation and keeps
            ' focus, while True sets the ErrorProvider text for the box to an empty string.
            If Not Format_Data(txt_DtSaida_Montagem, txt_DtSaida_Montagem.Text) Then e.Cancel = True Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Montagem, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrEntrada_Montagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Montagem.GotFocus
        ComFocus(Me, txt_HrEntrada_Montagem, "Hora de Entrada.", 0)
    End Sub

    Private Sub txt_HrEntrada_Montagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Montagem.LostFocus
        SemFocus(Me, txt_HrEntrada_Montagem, 1)
    End Sub

    Private Sub txt_HrEntrada_Montagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Montagem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the montagem entry time only when the box is not blank.
    ''' </summary>
    Private Sub txt_HrEntrada_Montagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Montagem.Validating
        Try
            If Trim(txt_HrEntrada_Montagem.Text) = "" Then Exit Sub

            ' Only a False result from Format_Hora is acted on, by cancelling. On success no
            ' ErrorProvider call is made here, unlike the date boxes.
            If Not Format_Hora(txt_HrEntrada_Montagem, txt_HrEntrada_Montagem.Text) Then e.Cancel = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrSaida_Montagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Montagem.GotFocus
        ComFocus(Me, txt_HrSaida_Montagem, "Hora de Saida.", 0)
    End Sub

    Private Sub txt_HrSaida_Montagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Montagem.LostFocus
        SemFocus(Me, txt_HrSaida_Montagem, 1)
    End Sub

    Private Sub txt_HrSaida_Montagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Montagem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the montagem exit time with the same blank skip and Format_Hora test as the entry
    ''' time.
    ''' </summary>
    Private Sub txt_HrSaida_Montagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Montagem.Validating
        Try
            If Trim(txt_HrSaida_Montagem.Text) = "" Then Exit Sub

            If Not Format_Hora(txt_HrSaida_Montagem, txt_HrSaida_Montagem.Text) Then e.Cancel = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The observation box has only focus handlers, so no keystroke filter is applied to its text.
    ''' </summary>
    Private Sub txt_Obs_Montagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Montagem.GotFocus
        ComFocus(Me, txt_Obs_Montagem, "Observações.", 0)
    End Sub

    Private Sub txt_Obs_Montagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Montagem.LostFocus
        SemFocus(Me, txt_Obs_Montagem, 1)
    End Sub

    ''' <summary>
    ''' The vulcanização operator box repeats the montagem operator set: hint, key filter, search
    ''' key, database check and search button.
    ''' </summary>
    Private Sub txt_Operador_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Vulcanizacao.GotFocus
        ComFocus(Me, txt_Operador_Vulcanizacao, "Código Operador Vulcanização.", 1)
    End Sub

    Private Sub txt_Operador_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Vulcanizacao.LostFocus
        SemFocus(Me, txt_Operador_Vulcanizacao, 1)
    End Sub

    Private Sub txt_Operador_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Routes the search key to btn_Operador_Vulcanizacao_Click, the same way as the montagem
    ''' operator box.
    ''' </summary>
    Private Sub txt_Operador_Vulcanizacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Vulcanizacao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Operador_Vulcanizacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same lookup as the montagem operator, but on txt_Operador_Vulcanizacao, and fills
    ''' lbl_Operador_Vulcanizacao.
    ''' </summary>
    Private Sub txt_Operador_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Vulcanizacao.Validating
        Try
            If txt_Operador_Vulcanizacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Operador_Vulcanizacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim rstDados As New ADODB.Recordset
                Dim strSQL As String
                Dim rst1 = rstDados

                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The typed numeric text is concatenated directly into the WHERE clause, as in the
                ' montagem query.
                strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                            "FROM DBO.TBL_ENTIDADES " & _
                           "WHERE CD_ENTIDADE = " & txt_Operador_Vulcanizacao.Text & " " & _
                               "AND X_FUNCIONARIO = 1"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, rstDados, strSQL)

                strSQL = String.Empty

                ' RecordCount is reliable here because of the client-side cursor set above. A zero
                ' count marks the box and cancels.
                If rst1.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Vulcanizacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Operador_Vulcanizacao.Text = rst1.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Vulcanizacao, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst1.Close()
                rstDados = Nothing
                rst1 = Nothing
            Else
                ' A blank or non-numeric code clears the vulcanização label and its error text,
                ' and focus is allowed to leave.
                lbl_Operador_Vulcanizacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Vulcanizacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operador_Vulcanizacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Vulcanizacao.Click
        Try
            ' The suffix "_Operador_Vulcanizacao" in frm_Nome tells this request apart from the
            ' other two operator searches, which share frm_PesqEntidades.
            frm_Nome = Me.Name & "_Operador_Vulcanizacao"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The vulcanização date and time boxes repeat the montagem handlers, with the same ComFocus
    ''' argument of 0.
    ''' </summary>
    Private Sub txt_DtSaida_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Vulcanizacao.GotFocus
        ComFocus(Me, txt_DtSaida_Vulcanizacao, "Data de Saída.", 0)
    End Sub

    Private Sub txt_DtSaida_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Vulcanizacao.LostFocus
        SemFocus(Me, txt_DtSaida_Vulcanizacao, 1)
    End Sub

    Private Sub txt_DtSaida_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Blank input is skipped. Otherwise Format_Data decides whether to cancel, or to set the
    ''' ErrorProvider text to empty.
    ''' </summary>
    Private Sub txt_DtSaida_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Vulcanizacao.Validating
        Try
            If Trim(txt_DtSaida_Vulcanizacao.Text) = "" Then Exit Sub

            If Not Format_Data(txt_DtSaida_Vulcanizacao, txt_DtSaida_Vulcanizacao.Text) Then e.Cancel = True Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Vulcanizacao, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrEntrada_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Vulcanizacao.GotFocus
        ComFocus(Me, txt_HrEntrada_Vulcanizacao, "Hora de Entrada.", 0)
    End Sub

    Private Sub txt_HrEntrada_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Vulcanizacao.LostFocus
        SemFocus(Me, txt_HrEntrada_Vulcanizacao, 1)
    End Sub

    Private Sub txt_HrEntrada_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Vulcanização entry time: a blank box is skipped, and a False result from Format_Hora
    ''' cancels.
    ''' </summary>
    Private Sub txt_HrEntrada_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Vulcanizacao.Validating
        Try
            If Trim(txt_HrEntrada_Vulcanizacao.Text) = "" Then Exit Sub

            If Not Format_Hora(txt_HrEntrada_Vulcanizacao, txt_HrEntrada_Vulcanizacao.Text) Then e.Cancel = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrSaida_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Vulcanizacao.GotFocus
        ComFocus(Me, txt_HrSaida_Vulcanizacao, "Hora de Saida.", 0)
    End Sub

    Private Sub txt_HrSaida_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Vulcanizacao.LostFocus
        SemFocus(Me, txt_HrSaida_Vulcanizacao, 1)
    End Sub

    Private Sub txt_HrSaida_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Vulcanização exit time follows the same rule as the entry time: blank is accepted, and
    ''' failure cancels.
    ''' </summary>
    Private Sub txt_HrSaida_Vulcanizacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Vulcanizacao.Validating
        Try
            If Trim(txt_HrSaida_Vulcanizacao.Text) = "" Then Exit Sub

            If Not Format_Hora(txt_HrSaida_Vulcanizacao, txt_HrSaida_Vulcanizacao.Text) Then e.Cancel = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The nozzle number box has focus handlers and the key filter, with ComFocus argument 1, but
    ''' no Validating handler, so any text that gets through the filter is kept.
    ''' </summary>
    Private Sub txt_NrBico_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrBico_Vulcanizacao.GotFocus
        ComFocus(Me, txt_NrBico_Vulcanizacao, "Bico Vulcanização.", 1)
    End Sub

    Private Sub txt_NrBico_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrBico_Vulcanizacao.LostFocus
        SemFocus(Me, txt_NrBico_Vulcanizacao, 1)
    End Sub

    Private Sub txt_NrBico_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrBico_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The cycle number box is handled like the nozzle box: hint, filter and focus handlers, with
    ''' no database or format check.
    ''' </summary>
    Private Sub txt_NrCiclo_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCiclo_Vulcanizacao.GotFocus
        ComFocus(Me, txt_NrCiclo_Vulcanizacao, "Ciclo Vulcanização.", 1)
    End Sub

    Private Sub txt_NrCiclo_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCiclo_Vulcanizacao.LostFocus
        SemFocus(Me, txt_NrCiclo_Vulcanizacao, 1)
    End Sub

    Private Sub txt_NrCiclo_Vulcanizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCiclo_Vulcanizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The vulcanização observation box, like the montagem one, has focus handlers only and no key
    ''' filter.
    ''' </summary>
    Private Sub txt_Obs_Vulcanizacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Vulcanizacao.GotFocus
        ComFocus(Me, txt_Obs_Vulcanizacao, "Observações.", 0)
    End Sub

    Private Sub txt_Obs_Vulcanizacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_Vulcanizacao.LostFocus
        SemFocus(Me, txt_Obs_Vulcanizacao, 1)
    End Sub

    ''' <summary>
    ''' The final-inspection operator box repeats the same set of handlers as the other two operator
    ''' boxes.
    ''' </summary>
    Private Sub txt_Operador_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Inspecao_Final.GotFocus
        ComFocus(Me, txt_Operador_Inspecao_Final, "Código Operador Inspeção Final.", 1)
    End Sub

    Private Sub txt_Operador_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Inspecao_Final.LostFocus
        SemFocus(Me, txt_Operador_Inspecao_Final, 1)
    End Sub

    Private Sub txt_Operador_Inspecao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Inspecao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the final-inspection search through its button handler.
    ''' </summary>
    Private Sub txt_Operador_Inspecao_Final_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Inspecao_Final.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Operador_Inspecao_Final_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the other operator boxes, applied to txt_Operador_Inspecao_Final and
    ''' lbl_Operador_Inspecao_Final.
    ''' </summary>
    Private Sub txt_Operador_Inspecao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Inspecao_Final.Validating
        Try
            ' The txt_DescCampo comparison comes before the IsNumeric test, so that value skips
            ' the blank branch as well and leaves the label unchanged.
            If txt_Operador_Inspecao_Final.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Operador_Inspecao_Final.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim rstDados As New ADODB.Recordset
                Dim strSQL As String
                Dim rst1 = rstDados

                With rst1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE " & _
                            "FROM DBO.TBL_ENTIDADES " & _
                           "WHERE CD_ENTIDADE = " & txt_Operador_Inspecao_Final.Text & " " & _
                               "AND X_FUNCIONARIO = 1"
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, rstDados, strSQL)

                strSQL = String.Empty

                ' With no employee row for the code, the message is shown and e.Cancel keeps the
                ' user in the final-inspection box.
                If rst1.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Final, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Operador_Inspecao_Final.Text = rst1.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If
                rst1.Close()
                rstDados = Nothing
                rst1 = Nothing
            Else
                ' A non-numeric or blank final-inspection code clears its label and its error
                ' text.
                lbl_Operador_Inspecao_Final.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Inspecao_Final, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operador_Inspecao_Final_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Inspecao_Final.Click
        Try
            ' The suffix "_Operador_Inspecao_Final" is set in the shared frm_Nome before
            ' Centra_Pesquisa is called.
            frm_Nome = Me.Name & "_Operador_Inspecao_Final"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The final-inspection date box uses the same focus, filter and Format_Data handling as the
    ''' other stage dates.
    ''' </summary>
    Private Sub txt_DtSaida_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Inspecao_Final.GotFocus
        ComFocus(Me, txt_DtSaida_Inspecao_Final, "Data de Saída.", 0)
    End Sub

    Private Sub txt_DtSaida_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Inspecao_Final.LostFocus
        SemFocus(Me, txt_DtSaida_Inspecao_Final, 1)
    End Sub

    Private Sub txt_DtSaida_Inspecao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Inspecao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted. Otherwise the result of Format_Data either cancels or sets the
    ''' ErrorProvider text for this box to empty.
    ''' </summary>
    Private Sub txt_DtSaida_Inspecao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Inspecao_Final.Validating
        Try
            If Trim(txt_DtSaida_Inspecao_Final.Text) = "" Then Exit Sub

            If Not Format_Data(txt_DtSaida_Inspecao_Final, txt_DtSaida_Inspecao_Final.Text) Then e.Cancel = True Else Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Inspecao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The final-inspection entry time has focus handlers and the key filter, with ComFocus
    ''' argument 0 like the other time boxes.
    ''' </summary>
    Private Sub txt_HrEntrada_Inspecao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Inspecao_Final.GotFocus
        ComFocus(Me, txt_HrEntrada_Inspecao_Final, "Hora de Entrada.", 0)
    End Sub

    Private Sub txt_HrEntrada_Inspecao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Inspecao_Final.LostFocus
        SemFocus(Me, txt_HrEntrada_Inspecao_Final, 1)
    End Sub

    ''' <summary>
    ''' Entry-time keystrokes pass through Numeros like those of every other time box. No Validating
    ''' handler for this box appears in this file.
    ''' </summary>
    Private Sub txt_HrEntrada_Inspecao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Inspecao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


End Class
