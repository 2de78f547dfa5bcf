' Event handlers for a Windows Forms data-entry screen with boxes for the Escareacao, Cimentacao,
' Conserto and Enchimento stages. Each text box follows one pattern. GotFocus and LostFocus pass
' the control to ComFocus and SemFocus. KeyPress filters the typed character through Numeros or
' Letras. Validating checks the finished value and sets e.Cancel to keep focus when it is
' rejected. Operator boxes look the typed code up in DBO.TBL_ENTIDADES over CnBanco, or open
' frm_PesqEntidades after recording the asking field in frm_Nome. Exceptions in any of these
' handlers are caught and reported through Trata_Erros.
#Region "Bibliotecas do Projeto"

Imports System.ComponentModel

#End Region

Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
    Inherits System.Windows.Forms.Form

#Region "Eventos - txt_HrEntrada_Escareacao"

    ''' <summary>
    ''' Checks an entry time only when the box holds something other than whitespace, so leaving it
    ''' blank is accepted. Format_Hora receives both the control and its text and returns False for
    ''' a value it rejects; setting e.Cancel then keeps focus in the box. Success here does not call
    ''' Provider_Erro, unlike the two date handlers further down.
    ''' </summary>
    Private Sub txt_HrEntrada_Escareacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrEntrada_Escareacao.Validating

        Try

            If Trim(txt_HrEntrada_Escareacao.Text) <> "" Then
                If Not Format_Hora(txt_HrEntrada_Escareacao, txt_HrEntrada_Escareacao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            ' Exceptions are reported, not rethrown, so e.Cancel keeps whatever value it had when
            ' the failure happened. The report joins the message, a line break and this handler's
            ' own name obtained by reflection, and passes the form's Name as the source.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_HrSaida_Escareacao"

    ''' <summary>
    ''' Passes a prompt text and the flag 0 to ComFocus; in this file the date, hour and observation
    ''' boxes pass 0, while the operator, quadrant and manchão boxes pass 1.
    ''' </summary>
    Private Sub txt_HrSaida_Escareacao_GotFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Escareacao.GotFocus

        ComFocus(Me, txt_HrSaida_Escareacao, "Hora de Saida.", 0)

    End Sub

    ''' <summary>
    ''' Every LostFocus handler in this file calls SemFocus with the flag 1, whatever flag its
    ''' GotFocus passed.
    ''' </summary>
    Private Sub txt_HrSaida_Escareacao_LostFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Escareacao.LostFocus

        SemFocus(Me, txt_HrSaida_Escareacao, 1)

    End Sub

    ''' <summary>
    ''' The typed character goes to Numeros as its integer code and the result is converted back to
    ''' a Char. Whatever Numeros returns therefore replaces the key the TextBox actually receives.
    ''' The same filter is used on every hour, date and operator box here.
    ''' </summary>
    Private Sub txt_HrSaida_Escareacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrSaida_Escareacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same rule as the entry time: a blank box passes, and a False from Format_Hora cancels the
    ''' focus change.
    ''' </summary>
    Private Sub txt_HrSaida_Escareacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrSaida_Escareacao.Validating

        Try

            If Trim(txt_HrSaida_Escareacao.Text) <> "" Then
                If Not Format_Hora(txt_HrSaida_Escareacao, txt_HrSaida_Escareacao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_Operador_Cimentacao"

    Private Sub txt_Operador_Cimentacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operador_Cimentacao.GotFocus

        ComFocus(Me, txt_Operador_Cimentacao, "Código Operador Cimentação.", 1)

    End Sub

    Private Sub txt_Operador_Cimentacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operador_Cimentacao.LostFocus

        SemFocus(Me, txt_Operador_Cimentacao, 1)

    End Sub

    Private Sub txt_Operador_Cimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operador_Cimentacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' When the key equals Cd_Campo_Pesq, this runs the search button's click handler directly. The
    ''' KeyEventArgs is accepted as its EventArgs parameter because it derives from it, so keyboard
    ''' and mouse share one path to the search form.
    ''' </summary>
    Private Sub txt_Operador_Cimentacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operador_Cimentacao.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Operador_Cimentacao_Click(sender, e)
            End If

        Catch ex As Exception
            ' Chr(13) & Chr(10) is the same carriage-return and line-feed pair that vbNewLine
            ' supplies in the other handlers.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resolves a typed operator code to a name, with three outcomes. Text equal to txt_DescCampo
    ''' leaves everything untouched. Non-numeric text, including an empty box, clears the label and
    ''' the error message and is accepted. A numeric code is queried and either fills the label or
    ''' sets an error message and cancels.
    ''' </summary>
    Private Sub txt_Operador_Cimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operador_Cimentacao.Validating

        Try

            Dim Sql As String

            ' This exit comes before any label or Provider_Erro call, so whatever name and error
            ' state were shown before stay on screen.
            If txt_Operador_Cimentacao.Text = txt_DescCampo Then Exit Sub

            ' IsNumeric returns False for an empty string, so clearing the box falls to the Else
            ' branch instead of running a query.
            If IsNumeric(txt_Operador_Cimentacao.Text) Then

                ' Status text is set and DoEvents lets the message loop repaint before the
                ' database call blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim Adm As New ADODB.Recordset

                With Adm
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real number of rows once
                    ' the recordset is open, which the zero check below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is concatenated unquoted, as a number. Example: typing 42 gives
                    ' WHERE CD_ENTIDADE = 42 AND X_FUNCIONARIO = 1, so only an entity with that
                    ' code that also has X_FUNCIONARIO set to 1 is returned.
                    Sql = "SELECT CD_ENTIDADE, " &
                          "DS_ENTIDADE " &
                          "FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Operador_Cimentacao.Text &
                          " AND X_FUNCIONARIO = 1"
                    ' Abrir_RecordSet receives this handler's name, the form name, the value 0,
                    ' the recordset and the query text. The recordset is only read after this call
                    ' returns.
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Adm, Sql)

                    Sql = String.Empty

                    ' With no matching row, a message is passed to Provider_Erro and e.Cancel
                    ' holds focus in the box. Focus stays until the user enters a code that exists
                    ' or changes the text to something non-numeric.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Cimentacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Reads DS_ENTIDADE from the current row right after opening, which is the
                        ' first row returned.
                        lbl_Operador_Cimentacao.Text = .Fields("DS_ENTIDADE").Value
                        ' On every success path in this file Provider_Erro is called with an empty
                        ' message, where the failure path passes "Nenhum Registro com este
                        ' Código".
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Cimentacao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on both the found and the not-found path. An
                    ' exception raised earlier skips this line and goes straight to the Catch.
                    .Close()

                    Adm = Nothing

                End With

            Else

                ' Non-numeric input leaves no name shown and an empty error message, and the focus
                ' change is not cancelled.
                lbl_Operador_Cimentacao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Cimentacao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Botões"

#Region "btn_Operador_Cimentacao_Click"

    ''' <summary>
    ''' Opens the entity search for the Cimentacao operator; also reached from the code box by the
    ''' Cd_Campo_Pesq key.
    ''' </summary>
    Private Sub btn_Operador_Cimentacao_Click(sender As Object, e As EventArgs) Handles btn_Operador_Cimentacao.Click

        Try

            ' frm_Nome is set before the search form is shown, to this form's name plus a suffix
            ' naming the field. The Conserto button opens the same search form with the same
            ' arguments and differs only in this suffix.
            frm_Nome = Name & "_Operador_Cimentacao"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "Eventos - txt_DtSaida_Cimentacao"

    ''' <summary>
    ''' Date boxes use the same digit filter as the hour boxes but are checked with Format_Data
    ''' instead of Format_Hora.
    ''' </summary>
    Private Sub txt_DtSaida_Cimentacao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Cimentacao.GotFocus

        ComFocus(Me, txt_DtSaida_Cimentacao, "Data de Saída.", 0)

    End Sub

    Private Sub txt_DtSaida_Cimentacao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Cimentacao.LostFocus

        SemFocus(Me, txt_DtSaida_Cimentacao, 1)

    End Sub

    Private Sub txt_DtSaida_Cimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtSaida_Cimentacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Date validation skips both calls when the text is blank, so a message set by an earlier
    ''' attempt stays. Otherwise a False from Format_Data cancels the focus change. True calls
    ''' Provider_Erro with an empty message.
    ''' </summary>
    Private Sub txt_DtSaida_Cimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtSaida_Cimentacao.Validating

        Try

            If Trim(txt_DtSaida_Cimentacao.Text) <> "" Then
                If Not Format_Data(txt_DtSaida_Cimentacao, txt_DtSaida_Cimentacao.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Cimentacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_HrEntrada_Cimentacao"

    Private Sub txt_HrEntrada_Cimentacao_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Cimentacao.GotFocus

        ComFocus(Me, txt_HrEntrada_Cimentacao, "Hora de Entrada.", 0)

    End Sub

    Private Sub txt_HrEntrada_Cimentacao_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Cimentacao.LostFocus

        SemFocus(Me, txt_HrEntrada_Cimentacao, 1)

    End Sub

    Private Sub txt_HrEntrada_Cimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrada_Cimentacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Hour checks for the Cimentacao stage follow the same blank-is-valid rule and cancel only on
    ''' a False from Format_Hora.
    ''' </summary>
    Private Sub txt_HrEntrada_Cimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrEntrada_Cimentacao.Validating

        Try

            If Trim(txt_HrEntrada_Cimentacao.Text) <> "" Then
                If Not Format_Hora(txt_HrEntrada_Cimentacao, txt_HrEntrada_Cimentacao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_HrSaida_Cimentacao"

    Private Sub txt_HrSaida_Cimentacao_GotFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Cimentacao.GotFocus

        ComFocus(Me, txt_HrSaida_Cimentacao, "Hora de Saida.", 0)

    End Sub

    Private Sub txt_HrSaida_Cimentacao_LostFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Cimentacao.LostFocus

        SemFocus(Me, txt_HrSaida_Cimentacao, 1)

    End Sub

    Private Sub txt_HrSaida_Cimentacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrSaida_Cimentacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Exit time follows the same rule as the entry time above; the two values are not compared
    ''' with each other.
    ''' </summary>
    Private Sub txt_HrSaida_Cimentacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrSaida_Cimentacao.Validating

        Try

            If Trim(txt_HrSaida_Cimentacao.Text) <> "" Then
                If Not Format_Hora(txt_HrSaida_Cimentacao, txt_HrSaida_Cimentacao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_Obs_Cimentacao"

    ''' <summary>
    ''' Observation boxes pass 0 to ComFocus like the date and hour boxes.
    ''' </summary>
    Private Sub txt_Obs_Cimentacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Obs_Cimentacao.GotFocus

        ComFocus(Me, txt_Obs_Cimentacao, "Observações.", 0)

    End Sub

    Private Sub txt_Obs_Cimentacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Obs_Cimentacao.LostFocus

        SemFocus(Me, txt_Obs_Cimentacao, 1)

    End Sub

#End Region

#Region "Eventos - txt_Operador_Conserto"

    ''' <summary>
    ''' Conserto operator box repeats the Cimentacao operator handlers, writing to
    ''' lbl_Operador_Conserto and opening the search through btn_Operador_Conserto.
    ''' </summary>
    Private Sub txt_Operador_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Operador_Conserto.GotFocus

        ComFocus(Me, txt_Operador_Conserto, "Código Operador Conserto.", 1)

    End Sub

    Private Sub txt_Operador_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Operador_Conserto.LostFocus

        SemFocus(Me, txt_Operador_Conserto, 1)

    End Sub

    Private Sub txt_Operador_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operador_Conserto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' The search key opens the same entity search as the Conserto button, with sender and e passed
    ''' unchanged.
    ''' </summary>
    Private Sub txt_Operador_Conserto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operador_Conserto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Operador_Conserto_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same three outcomes as the Cimentacao operator lookup: the txt_DescCampo exit, clearing on
    ''' non-numeric text, and a query filtered on CD_ENTIDADE and X_FUNCIONARIO = 1.
    ''' </summary>
    Private Sub txt_Operador_Conserto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operador_Conserto.Validating

        Try

            Dim Sql As String

            ' Returning here leaves lbl_Operador_Conserto and the error message exactly as they
            ' were.
            If txt_Operador_Conserto.Text = txt_DescCampo Then Exit Sub

            ' An empty box is not numeric, so it clears the label instead of querying.
            If IsNumeric(txt_Operador_Conserto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
                Application.DoEvents()

                Dim Adm As New ADODB.Recordset

                With Adm
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Example: typing 7 gives WHERE CD_ENTIDADE = 7 AND X_FUNCIONARIO = 1. A code
                    ' that exists but has X_FUNCIONARIO different from 1 yields zero rows and is
                    ' rejected below.
                    Sql = "SELECT CD_ENTIDADE, " &
                          "DS_ENTIDADE " &
                          "FROM DBO.TBL_ENTIDADES " &
                          "WHERE CD_ENTIDADE = " & txt_Operador_Conserto.Text &
                          " AND X_FUNCIONARIO = 1"
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Adm, Sql)

                    Sql = String.Empty

                    ' Zero rows sets the message and cancels, keeping focus here; otherwise the
                    ' name is shown and the message emptied.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Conserto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Operador_Conserto.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Conserto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Closed on both branches before the With block ends; an exception before this
                    ' point jumps to the Catch instead.
                    .Close()

                    Adm = Nothing

                End With

            Else

                lbl_Operador_Conserto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Conserto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Botões"

#Region "btn_Operador_Conserto_Click"

    ''' <summary>
    ''' Opens the entity search for the Conserto operator; reached from the button or from the code
    ''' box's search key.
    ''' </summary>
    Private Sub btn_Operador_Conserto_Click(sender As Object, e As EventArgs) Handles btn_Operador_Conserto.Click

        Try

            ' The suffix _Operador_Conserto is what distinguishes this request from the Cimentacao
            ' one, since Centra_Pesquisa gets identical arguments in both.
            frm_Nome = Name & "_Operador_Conserto"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "Eventos - txt_DtSaida_Conserto"

    Private Sub txt_DtSaida_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Conserto.GotFocus

        ComFocus(Me, txt_DtSaida_Conserto, "Data de Saída.", 0)

    End Sub

    Private Sub txt_DtSaida_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_DtSaida_Conserto.LostFocus

        SemFocus(Me, txt_DtSaida_Conserto, 1)

    End Sub

    Private Sub txt_DtSaida_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtSaida_Conserto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Conserto date uses the same checks as the Cimentacao date: blank skips everything, False
    ''' cancels, True passes an empty message to Provider_Erro.
    ''' </summary>
    Private Sub txt_DtSaida_Conserto_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtSaida_Conserto.Validating

        Try

            If Trim(txt_DtSaida_Conserto.Text) <> "" Then
                If Not Format_Data(txt_DtSaida_Conserto, txt_DtSaida_Conserto.Text) Then
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Conserto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_HrEntrada_Conserto"

    Private Sub txt_HrEntrada_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Conserto.GotFocus

        ComFocus(Me, txt_HrEntrada_Conserto, "Hora de Entrada.", 0)

    End Sub

    Private Sub txt_HrEntrada_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_HrEntrada_Conserto.LostFocus

        SemFocus(Me, txt_HrEntrada_Conserto, 1)

    End Sub

    Private Sub txt_HrEntrada_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrEntrada_Conserto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Blank entry time is accepted; a False from Format_Hora cancels the focus change and no
    ''' Provider_Erro call is made.
    ''' </summary>
    Private Sub txt_HrEntrada_Conserto_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrEntrada_Conserto.Validating

        Try

            If Trim(txt_HrEntrada_Conserto.Text) <> "" Then
                If Not Format_Hora(txt_HrEntrada_Conserto, txt_HrEntrada_Conserto.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_HrSaida_Conserto"

    Private Sub txt_HrSaida_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Conserto.GotFocus

        ComFocus(Me, txt_HrSaida_Conserto, "Hora de Saida.", 0)

    End Sub

    Private Sub txt_HrSaida_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_HrSaida_Conserto.LostFocus

        SemFocus(Me, txt_HrSaida_Conserto, 1)

    End Sub

    Private Sub txt_HrSaida_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrSaida_Conserto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same rule as the Conserto entry time, checked independently of it.
    ''' </summary>
    Private Sub txt_HrSaida_Conserto_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrSaida_Conserto.Validating

        Try

            If Trim(txt_HrSaida_Conserto.Text) <> "" Then
                If Not Format_Hora(txt_HrSaida_Conserto, txt_HrSaida_Conserto.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                        Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos - txt_Obs_Conserto"

    Private Sub txt_Obs_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Obs_Conserto.GotFocus

        ComFocus(Me, txt_Obs_Conserto, "Observações.", 0)

    End Sub

    Private Sub txt_Obs_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Obs_Conserto.LostFocus

        SemFocus(Me, txt_Obs_Conserto, 1)

    End Sub

#End Region

#Region "Eventos - txt_Quadrante_Hum_Conserto"

    ''' <summary>
    ''' Quadrant and manchão boxes pass 1 to ComFocus and filter keys with Letras instead of
    ''' Numeros.
    ''' </summary>
    Private Sub txt_Quadrante_Hum_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Hum_Conserto.GotFocus

        ComFocus(Me, txt_Quadrante_Hum_Conserto, "Quadrante Hum.", 1)

    End Sub

    Private Sub txt_Quadrante_Hum_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Hum_Conserto.LostFocus

        SemFocus(Me, txt_Quadrante_Hum_Conserto, 1)

    End Sub

    Private Sub txt_Quadrante_Hum_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quadrante_Hum_Conserto.KeyPress

        ' Letras takes the Char itself plus False and returns the Char to use, with no integer
        ' round-trip as with Numeros.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Quadrante_Dois_Conserto"

    Private Sub txt_Quadrante_Dois_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Dois_Conserto.GotFocus

        ComFocus(Me, txt_Quadrante_Dois_Conserto, "Quadrante Dois.", 1)

    End Sub

    Private Sub txt_Quadrante_Dois_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Dois_Conserto.LostFocus

        SemFocus(Me, txt_Quadrante_Dois_Conserto, 1)

    End Sub

    Private Sub txt_Quadrante_Dois_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quadrante_Dois_Conserto.KeyPress

        ' Same Letras call with False as the other quadrant boxes, so all four accept the same
        ' characters.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Quadrante_Tres_Conserto"

    Private Sub txt_Quadrante_Tres_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Tres_Conserto.GotFocus

        ComFocus(Me, txt_Quadrante_Tres_Conserto, "Quadrante Três.", 1)

    End Sub

    Private Sub txt_Quadrante_Tres_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Tres_Conserto.LostFocus

        SemFocus(Me, txt_Quadrante_Tres_Conserto, 1)

    End Sub

    Private Sub txt_Quadrante_Tres_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quadrante_Tres_Conserto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Quadrante_Quatro_Conserto"

    Private Sub txt_Quadrante_Quatro_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Quatro_Conserto.GotFocus

        ComFocus(Me, txt_Quadrante_Quatro_Conserto, "Quadrante Quatro.", 1)

    End Sub

    Private Sub txt_Quadrante_Quatro_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Quadrante_Quatro_Conserto.LostFocus

        SemFocus(Me, txt_Quadrante_Quatro_Conserto, 1)

    End Sub

    Private Sub txt_Quadrante_Quatro_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Quadrante_Quatro_Conserto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Manchao_Hum_Conserto"

    ''' <summary>
    ''' Manchão boxes repeat the quadrant pattern exactly: flag 1 on focus, SemFocus with 1 on
    ''' leave, Letras with False on key press.
    ''' </summary>
    Private Sub txt_Manchao_Hum_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Hum_Conserto.GotFocus

        ComFocus(Me, txt_Manchao_Hum_Conserto, "Manchão Hum.", 1)

    End Sub

    Private Sub txt_Manchao_Hum_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Hum_Conserto.LostFocus

        SemFocus(Me, txt_Manchao_Hum_Conserto, 1)

    End Sub

    Private Sub txt_Manchao_Hum_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Manchao_Hum_Conserto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Manchao_Dois_Conserto"

    Private Sub txt_Manchao_Dois_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Dois_Conserto.GotFocus

        ComFocus(Me, txt_Manchao_Dois_Conserto, "Manchão Dois.", 1)

    End Sub

    Private Sub txt_Manchao_Dois_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Dois_Conserto.LostFocus

        SemFocus(Me, txt_Manchao_Dois_Conserto, 1)

    End Sub

    Private Sub txt_Manchao_Dois_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Manchao_Dois_Conserto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Manchao_Tres_Conserto"

    Private Sub txt_Manchao_Tres_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Tres_Conserto.GotFocus

        ComFocus(Me, txt_Manchao_Tres_Conserto, "Manchão Três.", 1)

    End Sub

    Private Sub txt_Manchao_Tres_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Tres_Conserto.LostFocus

        SemFocus(Me, txt_Manchao_Tres_Conserto, 1)

    End Sub

    Private Sub txt_Manchao_Tres_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Manchao_Tres_Conserto.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Manchao_Quatro_Conserto"

    Private Sub txt_Manchao_Quatro_Conserto_GotFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Quatro_Conserto.GotFocus

        ComFocus(Me, txt_Manchao_Quatro_Conserto, "Manchão Quatro.", 1)

    End Sub

    Private Sub txt_Manchao_Quatro_Conserto_LostFocus(sender As Object, e As EventArgs) Handles txt_Manchao_Quatro_Conserto.LostFocus

        SemFocus(Me, txt_Manchao_Quatro_Conserto, 1)

    End Sub

    Private Sub txt_Manchao_Quatro_Conserto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Manchao_Quatro_Conserto.KeyPress

        ' Last of the eight quadrant and manchão boxes; all use Letras with False, none of them
        ' has a Validating handler in this file.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Eventos - txt_Operador_Enchimento"

    ''' <summary>
    ''' Enchimento operator box: same focus flag, digit filter and search-key routing as the
    ''' Cimentacao and Conserto operator boxes.
    ''' </summary>
    Private Sub txt_Operador_Enchimento_GotFocus(sender As Object, e As EventArgs) Handles txt_Operador_Enchimento.GotFocus

        ComFocus(Me, txt_Operador_Enchimento, "Código Operador Enchimento.", 1)

    End Sub

    Private Sub txt_Operador_Enchimento_LostFocus(sender As Object, e As EventArgs) Handles txt_Operador_Enchimento.LostFocus

        SemFocus(Me, txt_Operador_Enchimento, 1)

    End Sub

    Private Sub txt_Operador_Enchimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operador_Enchimento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Routes the Cd_Campo_Pesq key to btn_Operador_Enchimento_Click, so the keyboard and the
    ''' button reach the same search in the same way.
    ''' </summary>
    Private Sub txt_Operador_Enchimento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operador_Enchimento.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Operador_Enchimento_Click(sender, e)
            End If

        Catch ex As Exception
            ' Errors are reported with the same CR/LF separator and form name as the other KeyDown
            ' handlers.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
