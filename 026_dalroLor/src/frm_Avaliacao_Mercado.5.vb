' Handles the evaluator field and four competitor-code fields of a market evaluation form. Each
' competitor code box runs the same cycle. Focus handlers show and clear a hint, and key handlers
' filter typed characters and open a search on the search key. Its Validating handler then looks
' the code up in TBL_CONCORRENTES, shows the description in the matching label, and sets or clears
' an error icon on the main form's ErrorProvider. Search buttons and link labels pass work to
' other forms through shared values (frm_Nome, frm_Chamou, Codigo_Pesquisado, txt_Provider), then
' call the Validating handler directly so box, label and icon agree with the chosen code.
Imports System.ComponentModel

Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the entity search for the evaluator field after setting frm_Nome to this form's name
    ''' followed by "_Usuario". Unlike the competitor buttons, nothing here reads Codigo_Pesquisado
    ''' after the search returns.
    ''' </summary>
    Private Sub btn_Avaliador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Avaliador.Click
        Try
            frm_Nome = Me.Name & "_Usuario"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Avaliacao_Mercado", False, False)
        Catch ex As Exception
            ' Every handler reports failures the same way: the exception text plus the running
            ' method's name, read by reflection, go to Trata_Erros with the form name, so the
            ' exception does not leave the event.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the user registration form modally, then brings the evaluator box back in line with
    ''' whatever it holds once that form closes.
    ''' </summary>
    Private Sub lkb_Avaliador_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Avaliador.LinkClicked
        ' frm_Nome set to "CHAMOU_CADASTRO", together with frm_Chamou, are shared values set
        ' before the registration form opens; both are overwritten on every link click.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' Only a numeric code is handed on through Codigo_Pesquisado; any other text leaves the
        ' shared value as it was before.
        If IsNumeric(Me.txt_Cd_Avaliador.Text) = True Then
            Codigo_Pesquisado = Me.txt_Cd_Avaliador.Text
        End If
        ' The current error text is saved before the modal form runs, so it can be put back
        ' unchanged if the box still equals txt_DescCampo afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Cd_Avaliador))

        ' Blocks until the registration form closes, so the checks below see the box after any
        ' change made there.
        CentraMDIFilho_Modal(frm_Usuarios)

        ' When the text matches txt_DescCampo, the lookup is skipped and the icon saved above is
        ' restored instead of being recomputed.
        If Me.txt_Cd_Avaliador.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Cd_Avaliador, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(Me.txt_Cd_Avaliador.Text) = True Then
                Dim Cancela As New CancelEventArgs
                ' Runs the box's validation by hand with a fresh CancelEventArgs so the lookup and
                ' icon are refreshed; the Cancel flag it may set is never read here, so an unknown
                ' code only shows the icon.
                txt_Cd_Avaliador_Validating(Me, Cancela)
                Me.txt_Cd_Avaliador.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' ComFocus shows the given hint text when the notes box gains focus, and SemFocus on leaving
    ''' undoes it; the competitor boxes below use the same pair.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, Me.txt_OBS, "Informações Adicionais da Avaliação.", False)
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' The handler sets for competitor boxes 1 to 4 repeat the same steps on different controls;
    ''' box 1 differs only in its Validating handler, which treats a blank code as an error.
    ''' </summary>
    Private Sub txt_CdConcorrente1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente1.GotFocus
        ComFocus(Me, Me.txt_CdConcorrente1, "Código do Concorrente.", False)
    End Sub
    Private Sub txt_CdConcorrente1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente1.LostFocus
        SemFocus(Me, Me.txt_CdConcorrente1, 1)
    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq runs the search button's handler directly, passing
    ''' the key event on as its EventArgs.
    ''' </summary>
    Private Sub txt_CdConcorrente1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CdConcorrente1.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                '@    Procedimento para chamar a pesquisa   @
                btn_Concorrente1_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character goes through Letras with True, and the returned character replaces the
    ''' one typed before the box receives it.
    ''' </summary>
    Private Sub txt_CdConcorrente1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CdConcorrente1.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Looks up the typed code, fills lbl_Concorrente1 with its description and sets the error
    ''' icon. It runs when focus leaves the box and also when the button and link handlers call it
    ''' directly.
    ''' </summary>
    Private Sub txt_CdConcorrente1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CdConcorrente1.Validating
        Try
            ' A blank code is an error for this first competitor only; the icon is set but
            ' e.Cancel stays False, so focus can still leave the box.
            If Me.txt_CdConcorrente1.Text = "" Then
                '@  Se o código do concorrente estiver em branco   @
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente1, "Código do Concorrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.txt_CdConcorrente1.Text = ""
            Else
                ' Text equal to txt_DescCampo skips the lookup and leaves the icon and label
                ' untouched.
                If Me.txt_CdConcorrente1.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(Me.txt_CdConcorrente1.Text) = True Then
                    ' DoEvents lets the status bar repaint with the waiting message before the
                    ' query blocks the UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Concorrente."
                    Application.DoEvents()
                    '@    Consultando Concorrentes    @
                    Dim Rst As New ADODB.Recordset
                    Dim cmd_SQL As String
                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount report the true row count; with a
                        ' server cursor ADO can report -1, which the zero test below would take as
                        ' a found row.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' Only text that passed IsNumeric reaches here. CDec parses it, and the
                        ' invariant culture writes it with a dot separator whatever the user's
                        ' locale, so "15" gives "WHERE (CD_CONCORRENTE = 15)" and, under a
                        ' comma-decimal culture, "1,5" gives "= 1.5".
                        cmd_SQL = "SELECT DS_CONCORRENTE FROM DBO.TBL_CONCORRENTES WHERE" &
                                  " (CD_CONCORRENTE = " & CDec(Me.txt_CdConcorrente1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                        Me.Name,
                                        0,
                                        Rst,
                                        cmd_SQL)
                        cmd_SQL = ""
                        ' No row means the code does not exist. The icon is set, and e.Cancel
                        ' keeps focus in the box when the control itself raised Validating.
                        If .RecordCount = 0 Then
                            '@  Não existe, emite mensagem    @
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente1, "Nenhum Concorrente com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' A null description leaves the label's earlier text in place, while
                            ' the icon is still cleared below.
                            If IsDBNull(.Fields("DS_CONCORRENTE").Value) = False Then
                                Me.lbl_Concorrente1.Text = .Fields("DS_CONCORRENTE").Value
                            End If
                            ' Passing an empty message to Provider_Erro clears the box's error
                            ' icon.
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente1, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The recordset is closed and released on every lookup; the next
                        ' validation builds a new one.
                        .Close()
                    End With
                    Rst = Nothing
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the competitor search. If it leaves a nonzero Codigo_Pesquisado, that code is copied
    ''' into box 1 and validated at once.
    ''' </summary>
    Private Sub btn_Concorrente1_Click(sender As Object, e As EventArgs) Handles btn_Concorrente1.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqConcorrentes, "frm_Avaliacao_Mercado", False, False)
            '@    Abaixo, o sender significa que o evento vem do sender     @
            If Codigo_Pesquisado <> 0 Then
                ' Codigo_Pesquisado is converted to text for the box; a value of 0 is taken as no
                ' selection and leaves the box alone.
                Me.txt_CdConcorrente1.Text = Codigo_Pesquisado
                Dim Cancela As New CancelEventArgs
                ' The Cancel flag from this direct call is not read, so an unknown code shows only
                ' the icon and focus is not held.
                txt_CdConcorrente1_Validating(sender, Cancela)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the evaluator link, but it opens the competitor registration form and works on
    ''' box 1.
    ''' </summary>
    Private Sub lkb_Concorrente1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Concorrente1.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(Me.txt_CdConcorrente1.Text) = True Then
            Codigo_Pesquisado = Me.txt_CdConcorrente1.Text
        End If
        ' Saved before the modal form so the previous icon can be restored if the box still equals
        ' txt_DescCampo afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_CdConcorrente1))

        CentraMDIFilho_Modal(frm_Concorrente)

        ' Only a numeric box after the form closes triggers a new lookup; other text leaves the
        ' icon as the registration form left it.
        If Me.txt_CdConcorrente1.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente1, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(Me.txt_CdConcorrente1.Text) = True Then
                Dim Cancela As New CancelEventArgs
                txt_CdConcorrente1_Validating(Me, Cancela)
                Me.txt_CdConcorrente1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hint handlers for competitor box 2, identical to those of box 1 apart from the control.
    ''' </summary>
    Private Sub txt_CdConcorrente2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente2.GotFocus
        ComFocus(Me, Me.txt_CdConcorrente2, "Código do Concorrente.", False)
    End Sub
    Private Sub txt_CdConcorrente2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente2.LostFocus
        SemFocus(Me, Me.txt_CdConcorrente2, 1)
    End Sub
    ''' <summary>
    ''' The search key opens the competitor search for box 2 through its button handler.
    ''' </summary>
    Private Sub txt_CdConcorrente2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CdConcorrente2.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                '@    Procedimento para chamar a pesquisa   @
                btn_Concorrente2_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same Letras filter as box 1, so all four code boxes accept the same characters.
    ''' </summary>
    Private Sub txt_CdConcorrente2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CdConcorrente2.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Box 2 is optional: there is no blank check, and blank or other non-numeric text, except the
    ''' txt_DescCampo value, ends in the Else branch that clears the icon.
    ''' </summary>
    Private Sub txt_CdConcorrente2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CdConcorrente2.Validating
        Try
            If Me.txt_CdConcorrente2.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up; the same client cursor and RecordCount test as box 1
            ' decide found or not found.
            If IsNumeric(Me.txt_CdConcorrente2.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Concorrente."
                Application.DoEvents()
                '@    Consultando Concorrentes    @
                Dim Rst As New ADODB.Recordset
                Dim cmd_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The same invariant-culture formatting as box 1 keeps the query text
                    ' identical on any locale for the same number.
                    cmd_SQL = "SELECT DS_CONCORRENTE FROM DBO.TBL_CONCORRENTES WHERE" &
                                " (CD_CONCORRENTE = " & CDec(Me.txt_CdConcorrente2.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                    Me.Name,
                                    0,
                                    Rst,
                                    cmd_SQL)
                    cmd_SQL = ""
                    If .RecordCount = 0 Then
                        '@  Não existe, emite mensagem    @
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente2, "Nenhum Concorrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' e.Cancel holds focus only when the control raised Validating; the button
                        ' and link handlers ignore it.
                        e.Cancel = True
                    Else
                        If IsDBNull(.Fields("DS_CONCORRENTE").Value) = False Then
                            Me.lbl_Concorrente2.Text = .Fields("DS_CONCORRENTE").Value
                        End If
                        ' A found code clears the icon even when the description was null and the
                        ' label kept its earlier text.
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente2, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text counts as no code: any earlier icon is cleared, and
                ' lbl_Concorrente2 keeps whatever it showed before.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente2, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Search button for box 2; a nonzero Codigo_Pesquisado after the search is copied into the box
    ''' and validated.
    ''' </summary>
    Private Sub btn_Concorrente2_Click(sender As Object, e As EventArgs) Handles btn_Concorrente2.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqConcorrentes, "frm_Avaliacao_Mercado", False, False)
            '@    Abaixo, o sender significa que o evento vem do sender     @
            If Codigo_Pesquisado <> 0 Then
                Me.txt_CdConcorrente2.Text = Codigo_Pesquisado
                Dim Cancela As New CancelEventArgs
                txt_CdConcorrente2_Validating(sender, Cancela)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Link for box 2, opening the competitor registration form with the same save, restore and
    ''' revalidate steps as box 1.
    ''' </summary>
    Private Sub lkb_Concorrente2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Concorrente2.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(Me.txt_CdConcorrente2.Text) = True Then
            Codigo_Pesquisado = Me.txt_CdConcorrente2.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_CdConcorrente2))

        ' The modal call blocks, so the checks below run only after the registration form has
        ' closed.
        CentraMDIFilho_Modal(frm_Concorrente)

        If Me.txt_CdConcorrente2.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente2, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(Me.txt_CdConcorrente2.Text) = True Then
                Dim Cancela As New CancelEventArgs
                txt_CdConcorrente2_Validating(Me, Cancela)
                Me.txt_CdConcorrente2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hint handlers for competitor box 3, identical apart from the control.
    ''' </summary>
    Private Sub txt_CdConcorrente3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente3.GotFocus
        ComFocus(Me, Me.txt_CdConcorrente3, "Código do Concorrente.", False)
    End Sub
    Private Sub txt_CdConcorrente3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente3.LostFocus
        SemFocus(Me, Me.txt_CdConcorrente3, 1)
    End Sub
    Private Sub txt_CdConcorrente3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CdConcorrente3.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                '@    Procedimento para chamar a pesquisa   @
                btn_Concorrente3_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_CdConcorrente3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CdConcorrente3.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Validation for optional box 3, the same as box 2 but writing to lbl_Concorrente3.
    ''' </summary>
    Private Sub txt_CdConcorrente3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CdConcorrente3.Validating
        Try
            If Me.txt_CdConcorrente3.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_CdConcorrente3.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Concorrente."
                Application.DoEvents()
                '@    Consultando Concorrentes    @
                Dim Rst As New ADODB.Recordset
                Dim cmd_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cmd_SQL = "SELECT DS_CONCORRENTE FROM DBO.TBL_CONCORRENTES WHERE" &
                                " (CD_CONCORRENTE = " & CDec(Me.txt_CdConcorrente3.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                    Me.Name,
                                    0,
                                    Rst,
                                    cmd_SQL)
                    cmd_SQL = ""
                    If .RecordCount = 0 Then
                        '@  Não existe, emite mensagem    @
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente3, "Nenhum Concorrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        If IsDBNull(.Fields("DS_CONCORRENTE").Value) = False Then
                            Me.lbl_Concorrente3.Text = .Fields("DS_CONCORRENTE").Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente3, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric or blank text clears the icon for box 3 without touching its label.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente3, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Search button for box 3; the result is taken from Codigo_Pesquisado as for the other boxes.
    ''' </summary>
    Private Sub btn_Concorrente3_Click(sender As Object, e As EventArgs) Handles btn_Concorrente3.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqConcorrentes, "frm_Avaliacao_Mercado", False, False)
            '@    Abaixo, o sender significa que o evento vem do sender     @
            If Codigo_Pesquisado <> 0 Then
                ' The chosen code replaces whatever box 3 held, and the validation below refreshes
                ' the label.
                Me.txt_CdConcorrente3.Text = Codigo_Pesquisado
                Dim Cancela As New CancelEventArgs
                txt_CdConcorrente3_Validating(sender, Cancela)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Link for box 3, same steps as the other competitor links, reading and restoring box 3's own
    ''' icon text.
    ''' </summary>
    Private Sub lkb_Concorrente3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Concorrente3.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(Me.txt_CdConcorrente3.Text) = True Then
            Codigo_Pesquisado = Me.txt_CdConcorrente3.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_CdConcorrente3))

        CentraMDIFilho_Modal(frm_Concorrente)

        If Me.txt_CdConcorrente3.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente3, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(Me.txt_CdConcorrente3.Text) = True Then
                Dim Cancela As New CancelEventArgs
                txt_CdConcorrente3_Validating(Me, Cancela)
                Me.txt_CdConcorrente3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hint handlers for competitor box 4, identical apart from the control.
    ''' </summary>
    Private Sub txt_CdConcorrente4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente4.GotFocus
        ComFocus(Me, Me.txt_CdConcorrente4, "Código do Concorrente.", False)
    End Sub
    Private Sub txt_CdConcorrente4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CdConcorrente4.LostFocus
        SemFocus(Me, Me.txt_CdConcorrente4, 1)
    End Sub
    Private Sub txt_CdConcorrente4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CdConcorrente4.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                '@    Procedimento para chamar a pesquisa   @
                btn_Concorrente4_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same character filter as the other code boxes.
    ''' </summary>
    Private Sub txt_CdConcorrente4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CdConcorrente4.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Validation for optional box 4, the same as boxes 2 and 3 but writing to lbl_Concorrente4.
    ''' </summary>
    Private Sub txt_CdConcorrente4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CdConcorrente4.Validating
        Try
            If Me.txt_CdConcorrente4.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_CdConcorrente4.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Concorrente."
                Application.DoEvents()
                '@    Consultando Concorrentes    @
                Dim Rst As New ADODB.Recordset
                Dim cmd_SQL As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    cmd_SQL = "SELECT DS_CONCORRENTE FROM DBO.TBL_CONCORRENTES WHERE" &
                                " (CD_CONCORRENTE = " & CDec(Me.txt_CdConcorrente4.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                    Me.Name,
                                    0,
                                    Rst,
                                    cmd_SQL)
                    cmd_SQL = ""
                    If .RecordCount = 0 Then
                        '@  Não existe, emite mensagem    @
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente4, "Nenhum Concorrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        If IsDBNull(.Fields("DS_CONCORRENTE").Value) = False Then
                            Me.lbl_Concorrente4.Text = .Fields("DS_CONCORRENTE").Value
                        End If
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente4, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric or blank text clears the icon for box 4 and leaves its label as it
                ' was.
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_CdConcorrente4, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Search button for box 4, with the same steps as for boxes 1 to 3.
    ''' </summary>
    Private Sub btn_Concorrente4_Click(sender As Object, e As EventArgs) Handles btn_Concorrente4.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqConcorrentes, "frm_Avaliacao_Mercado", False, False)
            '@    Abaixo, o sender significa que o evento vem do sender     @
            If Codigo_Pesquisado <> 0 Then
                Me.txt_CdConcorrente4.Text = Codigo_Pesquisado
                Dim Cancela As New CancelEventArgs
                ' The direct validation refreshes lbl_Concorrente4 and the icon; its Cancel flag
                ' is not read.
                txt_CdConcorrente4_Validating(sender, Cancela)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
