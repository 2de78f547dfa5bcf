' Event handlers for a client event form: lookup buttons, focus hints, keystroke filtering and
' field validation. When the form is shown, it either jumps straight to Localizar or aligns the
' header, loads the header data and the item grid, then maximizes. Lookup buttons first write a
' suffixed form name into the shared frm_Nome and then open a search form through Centra_Pesquisa,
' passing a string that identifies the search. Code fields are checked in their Validating events
' by querying tables over CnBanco. A match shows the description in a label; a miss sets an
' ErrorProvider message and cancels, so focus stays on the field.
Imports ADODB
Imports Recordset = ADODB.Recordset

Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The early exit means a form opened with frm_Nome = "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado runs only Localizar. It skips the header alignment, the header and grid
    ''' loads and the maximize below. Any other frm_Nome, or a code of 0 or less, takes the normal
    ''' load path.
    ''' </summary>
    Private Sub frm_Clientes_Eventos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            ' The header is aligned before any data is loaded, and the item grid is filled after
            ' the header data.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            ' Every handler reports errors the same way: the exception message, a line break, and
            ' the name of the running method found through reflection. Trata_Erros also receives
            ' this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Try block, so an exception from Dispose or Centra_Detalhamento is not
    ''' routed to Trata_Erros. It does nothing unless lbl_ID holds a numeric value.
    ''' </summary>
    Private Sub btn_Gerar_Anotacao_Agenda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Gerar_Anotacao_Agenda.Click
        Dim dCodigo As Long

        If IsNumeric(lbl_ID.Text) Then
            ' An instance that is still alive is disposed before Centra_Detalhamento receives it.
            If Not frm_Agenda_Compromissos_Itens.IsDisposed Then
                frm_Agenda_Compromissos_Itens.Dispose()
            End If

            ' frm_Nome is set to this form's plain name, with no suffix, before the detail form is
            ' opened. The code passed is always 0.
            frm_Nome = Me.Name
            dCodigo = 0

            Call Centra_Detalhamento(frm_Agenda_Compromissos_Itens, dCodigo)
        End If
    End Sub

    Private Sub btn_Tipo_Evento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Tipo_Evento.Click
        Try

            ' The search buttons differ only in the suffix written to frm_Nome and the search key
            ' passed to Centra_Pesquisa. Because frm_Nome is shared, it must be set before
            ' Centra_Pesquisa is called.
            frm_Nome = Me.Name & "_Tipo_Evento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Clientes_Eventos_Tipo_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Status_Evento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Status_Evento.Click
        Try

            frm_Nome = Me.Name & "_Status_Evento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Clientes_Eventos_Status_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Origem_Evento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Origem_Evento.Click
        Try
            frm_Nome = Me.Name & "_Origem_Evento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Clientes_Eventos_Origem_Eventos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the user search returns, the handler reads txt_Usuario_Compromisso. If it is numeric,
    ''' the user's department code is fetched from SEL_USUARIOS, and then its description from
    ''' TBL_DEPARTAMENTOS. Each branch that cannot produce a numeric department code blanks both
    ''' txt_Departamento and lbl_Departamento, so no department from a previous user is left behind.
    ''' </summary>
    Private Sub btn_Usuario_Compromisso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Usuario_Compromisso.Click
        Dim sDepartamento, sCodDepartamento As String

        Try
            frm_Nome = Me.Name & "_Usuarios"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)

            If IsNumeric(txt_Usuario_Compromisso.Text) Then
                Call Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "SEL_USUARIOS", "CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text, "", "")

                sCodDepartamento = ""
                sDepartamento = ""

                ' The department code is read back as a string and is used only if it passes both
                ' checks below.
                sCodDepartamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_DEPARTAMENTO", "SEL_USUARIOS", "CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text, "", "")

                If Not IsDBNull(sCodDepartamento) Then
                    If IsNumeric(sCodDepartamento) Then
                        ' For example, a department code of "7" builds the condition
                        ' "CD_DEPARTAMENTO = 7". The code goes into txt_Departamento and the
                        ' description into lbl_Departamento.
                        sDepartamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_DEPARTAMENTO", "TBL_DEPARTAMENTOS", "CD_DEPARTAMENTO = " & sCodDepartamento, "", "")

                        txt_Departamento.Text = sCodDepartamento
                        lbl_Departamento.Text = sDepartamento
                    Else
                        txt_Departamento.Text = ""
                        lbl_Departamento.Text = ""
                    End If

                Else
                    txt_Departamento.Text = ""
                    lbl_Departamento.Text = ""
                End If
            Else
                txt_Departamento.Text = ""
                lbl_Departamento.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Departamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Departamento.Click
        Try
            frm_Nome = Me.Name & "_Departamentos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each field pairs ComFocus, which gets a hint text on entry, with SemFocus on exit. The
    ''' trailing number is 0 for free-text, date and time fields and 1 for the event code fields.
    ''' </summary>
    Private Sub txt_Email_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.GotFocus
        Call ComFocus(Me, txt_Email, "Endereço de Email.", 0)
    End Sub

    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        Call SemFocus(Me, txt_Email, 1)
    End Sub

    Private Sub txt_Nr_DDD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_DDD.GotFocus
        Call ComFocus(Me, txt_Nr_DDD, "Número do DDD do Telefone.", 0)
    End Sub

    Private Sub txt_Nr_DDD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_DDD.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its character code,
        ' converted back to a Char. The same line is used in every numeric field on this form.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to the Validating event of txt_Nr_DDD, so SemFocus
    ''' runs when the field validates rather than on LostFocus.
    ''' </summary>
    Private Sub txt_Nr_DDD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_DDD.Validating
        Call SemFocus(Me, txt_Nr_DDD, 1)
    End Sub

    Private Sub txt_Nr_Telefone_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Telefone.GotFocus
        Try
            Call ComFocus(Me, txt_Nr_Telefone, "Número do Telefone de Contato.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nr_Telefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_Telefone.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nr_Telefone_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Telefone.LostFocus
        Try
            Call SemFocus(Me, txt_Nr_Telefone, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the text equals txt_DescCampo, validation is skipped. Hyphens are removed first, so the
    ''' length checks count only the remaining characters. Empty text clears the error. Fewer than 8
    ''' characters sets an error and cancels. Exactly 8 or exactly 11 characters get a hyphen after
    ''' the fourth character and clear the error. Lengths 9 and 10 match no branch: the text stays
    ''' without a hyphen and the error provider is left as it was.
    ''' </summary>
    Private Sub txt_Nr_Telefone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Telefone.Validating
        Try
            If txt_Nr_Telefone.Text = txt_DescCampo Then Exit Sub

            If Len(txt_Nr_Telefone.Text) > 0 Then
                txt_Nr_Telefone.Text = Replace(txt_Nr_Telefone.Text, "-", "")
                If Len(txt_Nr_Telefone.Text) < 8 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Telefone, "Nr. de Telefone Informado é Inválido.",
                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    If Len(txt_Nr_Telefone.Text) = 8 Then
                        ' Mid(text, 5, 8) asks for up to 8 characters from position 5, so an
                        ' 8-character value returns its last 4. For example, "12345678" becomes
                        ' "1234-5678".
                        txt_Nr_Telefone.Text = Mid(txt_Nr_Telefone.Text, 1, 4) & "-" & Mid(txt_Nr_Telefone.Text, 5, 8)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Telefone, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Else
                        If Len(txt_Nr_Telefone.Text) = 11 Then
                            ' For an 11-character value, only the first four characters are split
                            ' off. For example, "12345678901" becomes "1234-5678901".
                            txt_Nr_Telefone.Text = Mid(txt_Nr_Telefone.Text, 1, 4) & "-" & Mid(txt_Nr_Telefone.Text, 5, 11)
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Telefone, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Telefone, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The contacts search opens only when ed_Cliente holds a numeric client code. It uses
    ''' frm_Pesq_Contatos rather than the generic search form.
    ''' </summary>
    Private Sub btn_Contato_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Contato.Click
        Try

            If Not IsNumeric(ed_Cliente.Text) Then Exit Sub

            frm_Nome = Me.Name & "_Contatos"
            Call Centra_Pesquisa(frm_Pesq_Contatos, "frm_Contatos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_Evento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Evento.GotFocus
        Call ComFocus(Me, txt_Origem_Evento, "Código da Origem do Evento.", 1)
    End Sub

    Private Sub txt_Origem_Evento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem_Evento.LostFocus
        Call SemFocus(Me, txt_Origem_Evento, 1)
    End Sub

    Private Sub txt_Origem_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-numeric code, including an empty one, clears the label and the error without
    ''' cancelling, so the field may be left blank. A numeric code is looked up in
    ''' TBL_ORIGEM_EVENTOS. No row sets an error and cancels, keeping focus on the field. A found
    ''' row fills lbl_Origem and clears the error.
    ''' </summary>
    Private Sub txt_Origem_Evento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem_Evento.Validating
        Dim cSQL As String
        Dim rsSQL_Box As ADODB.Recordset

        Try
            If txt_Origem_Evento.Text = txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_Origem_Evento.Text) Then
                lbl_Origem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                ' DoEvents lets the status bar text repaint before the query runs on the UI
                ' thread.
                Application.DoEvents()

                Dim rsSQL As New ADODB.Recordset

                ' rsSQL_Box and rsSQL reference the same Recordset object. The connection and
                ' cursor location set through one are therefore seen by Abrir_RecordSet through
                ' the other.
                rsSQL_Box = rsSQL
                With rsSQL_Box
                    .ActiveConnection = CnBanco
                    ' With ADO, a client-side cursor gives an accurate RecordCount. The check for
                    ' zero rows below depends on that count.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                cSQL = "SELECT DS_ORIGEM_EVENTOS FROM DBO.TBL_ORIGEM_EVENTOS WHERE CD_ORIGEM_EVENTOS = " & txt_Origem_Evento.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL, cSQL)

                cSQL = vbNullString

                ' The recordset is read through rsSQL_Box after Abrir_RecordSet receives rsSQL,
                ' because both variables refer to the same object.
                If rsSQL_Box.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, "Nenhum Registro com este Código.",
                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' If DS_ORIGEM_EVENTOS is NULL, the description is shown blank.
                    lbl_Origem.Text = rsSQL_Box.Fields("DS_ORIGEM_EVENTOS").Value.ToString()
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on the success path only after its description has been
                ' copied into the label.
                rsSQL_Box.Close()

                rsSQL = Nothing
                rsSQL_Box = Nothing
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Status_Evento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Evento.GotFocus
        Call ComFocus(Me, txt_Status_Evento, "Código do Status do Evento.", 1)
    End Sub

    Private Sub txt_Status_Evento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Status_Evento.LostFocus
        Call SemFocus(Me, txt_Status_Evento, 1)
    End Sub

    Private Sub txt_Status_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' This follows the same pattern as the origin field, but looks the code up in
    ''' TBL_STATUS_EVENTOS and fills lbl_Status_Evento.
    ''' </summary>
    Private Sub txt_Status_Evento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Evento.Validating
        Dim cSQL As String
        Dim rsSQL_Box As ADODB.Recordset

        Try
            If txt_Status_Evento.Text = txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_Status_Evento.Text) Then
                lbl_Status_Evento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim rsSQL As New ADODB.Recordset

                rsSQL_Box = rsSQL
                With rsSQL_Box
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                cSQL = "SELECT DS_STATUS_EVENTOS FROM DBO.TBL_STATUS_EVENTOS WHERE CD_STATUS_EVENTOS = " & txt_Status_Evento.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL, cSQL)

                cSQL = vbNullString

                If rsSQL_Box.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "Nenhum Registro com este Código.",
                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status_Evento.Text = rsSQL_Box.Fields("DS_STATUS_EVENTOS").Value.ToString()
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                rsSQL_Box.Close()

                rsSQL = Nothing
                rsSQL_Box = Nothing
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Evento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Evento.GotFocus
        Call ComFocus(Me, txt_Tipo_Evento, "Código do Tipo de Evento.", 1)
    End Sub

    Private Sub txt_Tipo_Evento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Evento.LostFocus
        Call SemFocus(Me, txt_Tipo_Evento, 1)
    End Sub

    Private Sub txt_Tipo_Evento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The typed code is checked against the event types allowed by the filter from
    ''' Carregar_Filtro_Eventos_Permitidos("frm_PesqPadrao"). If the filter is blank, the code is
    ''' simply looked up in TBL_TIPO_EVENTOS. If the filter is non-blank, the permitted codes are
    ''' listed from SEL_TIPO_EVENTOS. bOK records whether the typed code appeared in that list.
    ''' </summary>
    Private Sub txt_Tipo_Evento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Evento.Validating
        Dim cSQL As String = ""
        Dim rsSQL_Box As ADODB.Recordset
        Dim cEventos As String
        Dim bOK As Boolean = False

        Try
            If txt_Tipo_Evento.Text = txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_Tipo_Evento.Text) Then
                lbl_Tipo_Evento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                ' The returned text is inserted verbatim inside parentheses in a WHERE clause, so
                ' it must be a complete boolean SQL expression.
                cEventos = Carregar_Filtro_Eventos_Permitidos("frm_PesqPadrao")

                ' A blank or whitespace-only filter skips the permitted-list query and goes to the
                ' unrestricted lookup in the final Else branch.
                If Trim(cEventos) <> "" Then
                    Dim rsSQL As New ADODB.Recordset

                    rsSQL_Box = rsSQL
                    With rsSQL_Box
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    cSQL = "SELECT CD_TIPO_EVENTOS FROM DBO.SEL_TIPO_EVENTOS WHERE (" & cEventos & ") ORDER BY CD_TIPO_EVENTOS"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL, cSQL)

                    cSQL = vbNullString

                    If rsSQL_Box.RecordCount > 0 Then
                        Do While Not rsSQL_Box.EOF
                            ' The typed text is compared with each permitted code. For example,
                            ' "3" matches a row whose CD_TIPO_EVENTOS is 3. The loop has no Exit
                            ' Do, so it runs to EOF even after a match.
                            If txt_Tipo_Evento.Text = rsSQL_Box.Fields("CD_TIPO_EVENTOS").Value Then
                                bOK = True

                                ' A second recordset fetches the description only for a matching
                                ' code, so the outer recordset keeps its position for MoveNext.
                                Dim rsSQL_2 As New ADODB.Recordset
                                Dim cSQL_2 As String
                                Dim rsSQL_Box_2 As ADODB.Recordset

                                rsSQL_Box_2 = rsSQL_2
                                With rsSQL_Box_2
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With

                                cSQL_2 = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL_2, cSQL_2)

                                cSQL_2 = vbNullString

                                If rsSQL_Box_2.RecordCount = 0 Then
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.",
                                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    e.Cancel = True
                                Else
                                    lbl_Tipo_Evento.Text = rsSQL_Box_2.Fields("DS_TIPO_EVENTOS").Value.ToString()
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                End If

                                rsSQL_Box_2.Close()

                                rsSQL_2 = Nothing
                                rsSQL_Box_2 = Nothing
                            End If
                            rsSQL_Box.MoveNext()
                        Loop
                    Else
                        ' This branch runs when the filtered query returns no rows. The
                        ' description is still looked up and shown, but bOK remains False, so the
                        ' check after the outer recordset closes sets the error and cancels.
                        Dim rsSQL_2 As New ADODB.Recordset
                        Dim cSQL_2 As String
                        Dim rsSQL_Box_2 As ADODB.Recordset

                        rsSQL_Box_2 = rsSQL_2
                        With rsSQL_Box_2
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        cSQL_2 = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL_2, cSQL_2)

                        cSQL_2 = vbNullString

                        If rsSQL_Box_2.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.",
                                               System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Tipo_Evento.Text = rsSQL_Box_2.Fields("DS_TIPO_EVENTOS").Value.ToString()
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If

                        rsSQL_Box_2.Close()

                        rsSQL_2 = Nothing
                        rsSQL_Box_2 = Nothing
                    End If

                    rsSQL_Box.Close()

                    rsSQL = Nothing
                    rsSQL_Box = Nothing

                    ' This check applies only when a filter was present. A code that passed the
                    ' lookup but is not in the permitted list still fails here.
                    If Not bOK Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.",
                                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                Else
                    ' With no filter, any code that exists in TBL_TIPO_EVENTOS is accepted; bOK is
                    ' not consulted in this branch.
                    Dim rsSQL_2 As New ADODB.Recordset
                    Dim cSQL_2 As String
                    Dim rsSQL_Box_2 As ADODB.Recordset

                    rsSQL_Box_2 = rsSQL_2
                    With rsSQL_Box_2
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    cSQL_2 = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSQL_2, cSQL_2)

                    cSQL_2 = vbNullString

                    If rsSQL_Box_2.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.",
                                           System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Evento.Text = rsSQL_Box_2.Fields("DS_TIPO_EVENTOS").Value.ToString()
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    rsSQL_Box_2.Close()

                    rsSQL_2 = Nothing
                    rsSQL_Box_2 = Nothing
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEvento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEvento.GotFocus
        Call ComFocus(Me, txt_DtEvento, "Data de Emissão.", 0)
    End Sub

    Private Sub txt_DtEvento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEvento.LostFocus
        Call SemFocus(Me, txt_DtEvento, 1)
    End Sub

    Private Sub txt_DtEvento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEvento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Empty text sets the required-field message, but it exits without setting e.Cancel, so focus
    ''' can still leave the field. Whitespace-only text passes the "" test but fails the Trim test,
    ''' so it gets neither an error nor a cancel. Non-blank text is handed to Format_Data, and a
    ''' False result cancels.
    ''' </summary>
    Private Sub txt_DtEvento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEvento.Validating
        Try
            If txt_DtEvento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEvento, "A Data do Evento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                If Trim(txt_DtEvento.Text) <> "" Then
                    If Not Format_Data(txt_DtEvento, txt_DtEvento.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The start-time field gets only a focus hint and keystroke filtering here; it has no
    ''' Validating handler on this form.
    ''' </summary>
    Private Sub txt_Hora_Inicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.GotFocus
        Call ComFocus(Me, txt_Hora_Inicio, "Hora de Saida.", 0)
    End Sub

    Private Sub txt_Hora_Inicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.LostFocus
        Call SemFocus(Me, txt_Hora_Inicio, 1)
    End Sub

    ''' <summary>
    ''' This uses the same Numeros-based keystroke replacement as the other numeric fields.
    ''' </summary>
    Private Sub txt_Hora_Inicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Inicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
