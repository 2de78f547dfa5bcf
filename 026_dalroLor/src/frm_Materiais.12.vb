' Handles the lookup code fields on the materials form: sub-group, fiscal nature outside and
' inside the UF, unit, brand, genre and item type. Most of these fields follow one cycle. GotFocus
' and LostFocus pass the box to ComFocus and SemFocus, KeyPress filters each character through
' Funcoes.Numeros, and the search key on KeyDown runs the field's button. Each button sets
' frm_Nome and opens a search form through Centra_Pesquisa. Validating looks the code up over
' ConexaoBd.CnBanco, then either fills the matching label or flags the box on
' frm_Principal.ErrorProvider and keeps focus there. Every handler that catches an exception
' reports it through Trata_Erros.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets Variaveis.frm_Nome to the bare form name, with no field suffix as the other buttons
    ''' add, and then opens frm_PesqMateriais_SubGrupo. It then asks for X_VALIDA_FLEX of the active
    ''' sub-group typed in txt_SubGrupo. CLng(Val(...)) turns the text into a number first: "12"
    ''' gives 12, and empty or non-numeric text gives 0, so the query filters on CD_SUBGRUPO = 0
    ''' instead of throwing.
    ''' </summary>
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            '
            Variaveis.frm_Nome = Me.Name
            '
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
            '
            retornarValorConsulta(Of Boolean)($" SELECT X_VALIDA_FLEX FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {CLng(Val(txt_SubGrupo.Text))} AND X_ATIVO = 1 ", False, False)

        Catch ex As Exception
            ' The report carries the exception text plus the running method's name taken by
            ' reflection, for example "Natureza do Evento: btn_SubGrupo_Click", along with this
            ' form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the box, its hint text and 0 to ComFocus. The matching LostFocus handler passes 1 to
    ''' SemFocus, and every field in this form uses the same 0 and 1 pair.
    ''' </summary>
    Private Sub txt_CME_FUF_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME_FUF.GotFocus
        ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub

    ''' <summary>
    ''' Runs when the box loses focus, pairing with the GotFocus handler above.
    ''' </summary>
    Private Sub txt_CME_FUF_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME_FUF.LostFocus
        SemFocus(Me, txt_CME_FUF, 1)
    End Sub

    ''' <summary>
    ''' When the pressed key equals Cd_Campo_Pesq, this reuses the button's click handler, so the
    ''' keyboard and the mouse open the same search. KeyEventArgs is passed on as the EventArgs the
    ''' click handler expects.
    ''' </summary>
    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_FUF.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_CME_FUF_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' An exception raised while opening the search lands here and is not rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the typed character with whatever Funcoes.Numeros returns for its character code.
    ''' The box therefore only receives the characters that function lets through.
    ''' </summary>
    Private Sub txt_CME_FUF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Checks the nature outside the UF. Only CME rows with CD_TRANSACAO = 2 and X_FATURAMENTO = 1
    ''' count as found. Non-numeric text, including an empty box, clears the label and the error and
    ''' lets focus leave, so this field is optional. A numeric code with no row cancels validation,
    ''' which keeps focus in the box.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_FUF.Validating
        Try
            ' When the text equals txt_DescCampo, the lookup is skipped and the label and error
            ' icon stay as they were.
            If txt_CME_FUF.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_CME_FUF.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' The SQL text is built from the box contents, and Abrir_RecordSet opens the
                ' recordset with it.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real row count. A
                    ' server-side forward-only cursor can report -1, which would skip the zero
                    ' test and read DS_CME from an empty recordset.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_FUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_CME_FUF.Text = .Fields("DS_CME").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_CME_FUF.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' This catches failures from the query or from the field read, for example a DS_CME
            ' value that cannot be assigned to the label text.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Tags the search request with the form name plus "_CME_FUF". If Me.Name is frm_Materiais,
    ''' that gives frm_Materiais_CME_FUF. This lets the two CME buttons share frm_PesqCME yet be
    ''' told apart.
    ''' </summary>
    Private Sub btn_CME_FUF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME_FUF.Click
        Try
            '
            frm_Nome = Me.Name & "_CME_FUF"
            '
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
            '
        Catch ex As Exception
            ' Search-opening failures for the outside-UF nature end up here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the inside-UF nature box its own hint text. Otherwise it behaves like the outside-UF
    ''' box.
    ''' </summary>
    Private Sub txt_CME_DUF_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    ''' <summary>
    ''' Counterpart of the GotFocus handler, passing 1 to SemFocus.
    ''' </summary>
    Private Sub txt_CME_DUF_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    ''' <summary>
    ''' Same shortcut as the outside-UF box, but it runs the inside-UF button.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_CME_DUF_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Errors are reported with this handler's name, which keeps the two CME boxes distinct
            ' in the report.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_CME_DUF_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Mirrors the outside-UF check: the same CME filter and the same optional handling of empty or
    ''' non-numeric text. Only the box and label differ, so a change to the lookup rule normally
    ''' belongs in both handlers.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            ' Skips the lookup while the box holds txt_DescCampo.
            If txt_CME_DUF.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_CME_DUF.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                ' Repaints the status message before the query runs.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' Built by concatenation, the same way as the outside-UF query.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Needed for the RecordCount = 0 test, just as in the outside-UF handler.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_CME_DUF.Text = .Fields("DS_CME").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_CME_DUF.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' A failed query leaves the label and error icon as they were before the exception.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same frm_PesqCME as the outside-UF button, with the suffix "_CME_DUF" telling the
    ''' two requests apart.
    ''' </summary>
    Private Sub btn_CME_DUF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME_DUF.Click
        Try
            '
            frm_Nome = Me.Name & "_CME_DUF"
            '
            Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
            '
        Catch ex As Exception
            ' Search-opening failures for the inside-UF nature are reported here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Hint for the unit code box.
    ''' </summary>
    Private Sub txt_Unidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Unidade.GotFocus
        ComFocus(Me, txt_Unidade, "Código da Unidade.", 0)
    End Sub

    ''' <summary>
    ''' Restores the box through SemFocus when it loses focus.
    ''' </summary>
    Private Sub txt_Unidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Unidade.LostFocus
        SemFocus(Me, txt_Unidade, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the unit search.
    ''' </summary>
    Private Sub txt_Unidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Unidade.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_Unidade_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Any exception from the unit search is swallowed after reporting.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_Unidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Unit is required. Empty or non-numeric text shows "Código da Unidade é Obrigatório." and
    ''' clears the label, but it does not set e.Cancel, so focus may still move on. Only a numeric
    ''' code with no matching row keeps focus. The unit query has no X_ATIVO filter, so inactive
    ''' units are also found.
    ''' </summary>
    Private Sub txt_Unidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade.Validating
        Try
            ' The empty test runs before the txt_DescCampo check, so an empty box always gets the
            ' required message.
            If txt_Unidade.Text = "" Then
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
                lbl_Unidade.Text = ""
                '
                Exit Sub
                '
            End If
            '
            If txt_Unidade.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_Unidade.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                ' Refreshes the status bar before the unit query.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' The code is appended as a bare number, so the text has to be numeric for the SQL
                ' to be valid; IsNumeric above guards that.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client cursor, so that RecordCount is reliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = " & txt_Unidade.Text
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Nenhuma Unidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_Unidade.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade, "Código da Unidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Failures during the unit lookup are reported under this handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, the unit search uses the three-column search form
    ''' frm_PesqPadrao_Tres_Colunas, tagged with the suffix "_Unidade".
    ''' </summary>
    Private Sub btn_Unidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Unidade.Click
        Try
            '
            frm_Nome = Me.Name & "_Unidade"
            '
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
            '
        Catch ex As Exception
            ' Search-opening failures for units are reported here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hint for the brand code box.
    ''' </summary>
    Private Sub txt_Marca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Marca.GotFocus
        ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    ''' <summary>
    ''' Pairs with the brand GotFocus handler.
    ''' </summary>
    Private Sub txt_Marca_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Marca.LostFocus
        SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' The search key runs the brand button.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_Marca_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Exceptions from opening the brand search stop here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_Marca_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Brand is optional: non-numeric or empty text clears the label and the error. The query keeps
    ''' X_ATIVO = 1, so an inactive brand code counts as not found and cancels validation, just like
    ''' an unknown code.
    ''' </summary>
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' A box holding txt_DescCampo is left unchecked.
            If txt_Marca.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_Marca.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Marca."
                ' Status repaint before querying the brand.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' SQL text for the brand lookup, built from the box.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client cursor, so that RecordCount is reliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhuma Marca com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_Marca.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Brand lookup failures are reported under this handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the standard search form frm_PesqPadrao for brands, tagged with "_Marca".
    ''' </summary>
    Private Sub btn_Marca_Click(sender As System.Object, e As System.EventArgs) Handles btn_Marca.Click
        Try
            '
            frm_Nome = Me.Name & "_Marca"
            '
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
            '
        Catch ex As Exception
            ' Search-opening failures for brands are reported here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hint for the genre code box.
    ''' </summary>
    Private Sub txt_Genero_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Genero.GotFocus
        ComFocus(Me, txt_Genero, "Código do Genero do Material.", 0)
    End Sub

    ''' <summary>
    ''' Pairs with the genre GotFocus handler.
    ''' </summary>
    Private Sub txt_Genero_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Genero.LostFocus
        SemFocus(Me, txt_Genero, 1)
    End Sub

    ''' <summary>
    ''' The search key runs the genre button.
    ''' </summary>
    Private Sub txt_Genero_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Genero.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_Genero_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Exceptions from opening the genre search stop here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_Genero_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Genero.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Genre is required, handled the same way as unit. The code goes into the SQL as a quoted
    ''' literal, so it is sent exactly as typed, leading zeros included: "05" is not turned into 5
    ''' before the database compares it.
    ''' </summary>
    Private Sub txt_Genero_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Genero.Validating
        Try
            ' The empty check runs first, so a blank genre shows the required message and skips
            ' every later step.
            If txt_Genero.Text = "" Then
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
                lbl_Genero.Text = ""
                '
                Exit Sub
                '
            End If
            '
            If txt_Genero.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_Genero.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Genero."
                ' Status repaint before querying the genre.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' SQL text for the genre lookup, built from the box.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client cursor, so that RecordCount is reliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_GENERO FROM DBO.TBL_MATERIAIS_GENERO WHERE (CD_GENERO = '" & txt_Genero.Text & "')"
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Nenhum Genero com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Genero.Text = .Fields("DS_GENERO").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_Genero.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "Código do Gênero do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Genre lookup failures are reported under this handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the standard search form frm_PesqPadrao with the "_Genero" tag.
    ''' </summary>
    Private Sub btn_Genero_Click(sender As System.Object, e As System.EventArgs) Handles btn_Genero.Click
        Try
            '
            frm_Nome = Me.Name & "_Genero"
            '
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Genero", False, False)
            '
        Catch ex As Exception
            ' Search-opening failures for genres are reported here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hint for the item type code box.
    ''' </summary>
    Private Sub txt_Tipo_Item_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tipo_Item.GotFocus
        ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub

    ''' <summary>
    ''' Pairs with the item type GotFocus handler.
    ''' </summary>
    Private Sub txt_Tipo_Item_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Tipo_Item.LostFocus
        SemFocus(Me, txt_Tipo_Item, 1)
    End Sub

    ''' <summary>
    ''' The search key runs the item type button.
    ''' </summary>
    Private Sub txt_Tipo_Item_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                btn_Tipo_Item_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Exceptions from running the item type button stop here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_Tipo_Item_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        '
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
        '
    End Sub

    ''' <summary>
    ''' Item type is required, handled the same way as unit and genre. It also controls the NCM
    ''' field's error icon, and the item code is sent as a quoted literal, like the genre code.
    ''' </summary>
    Private Sub txt_Tipo_Item_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating
        Try
            ' A blank item type returns before the NCM step below, so the NCM error icon stays as
            ' it was.
            If txt_Tipo_Item.Text = "" Then
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Código do Tipo de Item é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
                lbl_Tipo_Item.Text = ""
                '
                Exit Sub
                '
            End If
            '
            If txt_Tipo_Item.Text = txt_DescCampo Then Exit Sub
            '
            '17/01/22 - Será obrigatório o NCM somente para pra mercadorias
            If Trim(txt_Tipo_Item.Text) <> "01" Then
                ' Any trimmed item type other than "01" clears the NCM error icon. Only "01"
                ' leaves it untouched. The comparison is plain text, so "1" also clears it. This
                ' step runs before the lookup, whether or not the code exists.
                Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Runs after the NCM step, so a code that fails the lookup has still cleared the NCM
            ' icon.
            If IsNumeric(txt_Tipo_Item.Text) = True Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                ' Status repaint before querying the item type.
                System.Windows.Forms.Application.DoEvents()
                '
                Dim rst_Ponteiro As New ADODB.Recordset
                ' SQL text for the item type lookup, built from the box.
                Dim cmd_Comando As String
                '
                With rst_Ponteiro
                    '
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' Client cursor, so that RecordCount is reliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    cmd_Comando = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_Tipo_Item.Text & "'"
                    '
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Ponteiro, cmd_Comando)
                    '
                    cmd_Comando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Tipo_Item.Text = .Fields("DS_TIPOITEM").Value
                        '
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    '
                    rst_Ponteiro = Nothing
                    '
                End With
                '
            Else
                '
                lbl_Tipo_Item.Text = ""
                '
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Código do Tipo de Item é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Item type lookup failures are reported under this handler's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
