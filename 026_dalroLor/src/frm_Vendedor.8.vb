' Wires focus, keystroke and validation handlers for the salesperson form's text boxes, and checks
' whether a typed CNPJ/CPF already belongs to a stored entity. On focus, each box passes its help
' caption to ComFocus; on leaving, it calls SemFocus. Code boxes open their search button when the
' Cd_Campo_Pesq key is pressed, and each KeyPress handler swaps the typed character for the one a
' filter helper returns. The validation handlers mark required or unknown values through the main
' form's ErrorProvider. Errors inside handlers go to Trata_Erros instead of reaching the Windows
' Forms message loop.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the e-mail box loses focus, handing the box back to SemFocus. The matching
    ''' GotFocus handler lives in another part of this class.
    ''' </summary>
    Private Sub txt_Email_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Email.LostFocus
        Try

            Call SemFocus(Me, txt_Email, 1)

        Catch Ex As Exception
            ' The exception text is sent with the current method's name, read by reflection, so
            ' the report shows which handler failed; the form's name goes in as the second
            ' argument.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Regiao"

    ''' <summary>
    ''' Passes the help caption for the region code to ComFocus when the box is entered; the
    ''' trailing 1 is passed unchanged.
    ''' </summary>
    Private Sub txt_Regiao_GotFocus(sender As Object, e As EventArgs) Handles txt_Regiao.GotFocus
        Try

            Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user open the region search from the keyboard and not only with the button.
    ''' </summary>
    Private Sub txt_Regiao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Regiao.KeyDown
        Try

            ' Only the key held in Cd_Campo_Pesq triggers the search; every other key goes on to
            ' KeyPress normally.
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Calls the button's Click handler directly, passing this textbox as sender and
                ' the KeyEventArgs as its EventArgs.
                Call btn_Regiao_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the character through Numeros as an integer code and converts the result back with
    ''' Convert.ToChar; whatever comes back replaces the key, so Numeros decides what the box
    ''' accepts. No Try block here, so a failure in the filter is not sent to Trata_Erros.
    ''' </summary>
    Private Sub txt_Regiao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Regiao_LostFocus(sender As Object, e As EventArgs) Handles txt_Regiao.LostFocus
        Try

            Call SemFocus(Me, txt_Regiao, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Origem"

    ''' <summary>
    ''' Same focus, search-key and numeric-filter pattern as the region box, applied to the origin
    ''' code.
    ''' </summary>
    Private Sub txt_Origem_GotFocus(sender As Object, e As EventArgs) Handles txt_Origem.GotFocus
        Try

            Call ComFocus(Me, txt_Origem, "Código da Origem do Vendedor.", 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Origem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Origem.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' Opens the origin search just as clicking its button would.
                Call btn_Origem_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Like the region box, keeps only what Numeros returns for the typed character's code.
    ''' </summary>
    Private Sub txt_Origem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Origem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Origem_LostFocus(sender As Object, e As EventArgs) Handles txt_Origem.LostFocus
        Try

            Call SemFocus(Me, txt_Origem, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pai"

    ''' <summary>
    ''' Free-text name boxes pass 0 to ComFocus where the code boxes pass 1; SemFocus still gets 1
    ''' for all of them.
    ''' </summary>
    Private Sub txt_Pai_GotFocus(sender As Object, e As EventArgs) Handles txt_Pai.GotFocus
        Try

            Call ComFocus(Me, txt_Pai, "Nome do Pai.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Letras gets the raw character and False, and its result replaces the key.
    ''' </summary>
    Private Sub txt_Pai_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pai.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Pai_LostFocus(sender As Object, e As EventArgs) Handles txt_Pai.LostFocus
        Try

            ' Restores the box's leave-focus state through SemFocus, the same way for every field
            ' in this file.
            Call SemFocus(Me, txt_Pai, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Mae"

    ''' <summary>
    ''' Same pattern as the father's name: caption on entry, Letras filter on each key, SemFocus on
    ''' exit.
    ''' </summary>
    Private Sub txt_Mae_GotFocus(sender As Object, e As EventArgs) Handles txt_Mae.GotFocus
        Try

            Call ComFocus(Me, txt_Mae, "Nome da Mãe.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Mae_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Mae.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Mae_LostFocus(sender As Object, e As EventArgs) Handles txt_Mae.LostFocus
        Try

            Call SemFocus(Me, txt_Mae, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Conjuge"

    ''' <summary>
    ''' Spouse name box, wired just like the parent name boxes.
    ''' </summary>
    Private Sub txt_Conjuge_GotFocus(sender As Object, e As EventArgs) Handles txt_Conjuge.GotFocus
        Try

            Call ComFocus(Me, txt_Conjuge, "Nome do Cônjuge.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conjuge_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conjuge.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Conjuge_LostFocus(sender As Object, e As EventArgs) Handles txt_Conjuge.LostFocus
        Try

            Call SemFocus(Me, txt_Conjuge, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EmpresaTrabalho"

    ''' <summary>
    ''' Employer name box, wired the same way as the other free-text fields.
    ''' </summary>
    Private Sub txt_EmpresaTrabalho_GotFocus(sender As Object, e As EventArgs) Handles txt_EmpresaTrabalho.GotFocus
        Try

            Call ComFocus(Me, txt_EmpresaTrabalho, "Nome da Empresa de Trabalho.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_EmpresaTrabalho_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_EmpresaTrabalho.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_EmpresaTrabalho_LostFocus(sender As Object, e As EventArgs) Handles txt_EmpresaTrabalho.LostFocus
        Try

            Call SemFocus(Me, txt_EmpresaTrabalho, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Escolaridade"

    ''' <summary>
    ''' Schooling box, sharing the Letras filter and focus handling used for the name fields.
    ''' </summary>
    Private Sub txt_Escolaridade_GotFocus(sender As Object, e As EventArgs) Handles txt_Escolaridade.GotFocus
        Try

            Call ComFocus(Me, txt_Escolaridade, "Nível de Escolaridade.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Escolaridade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Escolaridade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Escolaridade_LostFocus(sender As Object, e As EventArgs) Handles txt_Escolaridade.LostFocus
        Try

            Call SemFocus(Me, txt_Escolaridade, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Naturalidade"

    ''' <summary>
    ''' Birthplace box, wired the same way as the other free-text fields.
    ''' </summary>
    Private Sub txt_Naturalidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Naturalidade.GotFocus
        Try

            Call ComFocus(Me, txt_Naturalidade, "Descrição da Naturalidade.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Naturalidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Naturalidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Naturalidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Naturalidade.LostFocus
        Try

            Call SemFocus(Me, txt_Naturalidade, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Profissao"

    ''' <summary>
    ''' Profession box, sharing the same focus and keystroke handling.
    ''' </summary>
    Private Sub txt_Profissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Profissao.GotFocus
        Try

            Call ComFocus(Me, txt_Profissao, "Descrição da Profissão.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Profissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Profissao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Profissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Profissao.LostFocus
        Try

            Call SemFocus(Me, txt_Profissao, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Atividade"

    ''' <summary>
    ''' The economic activity box passes 1 to ComFocus like the other code boxes, and has a search
    ''' key too.
    ''' </summary>
    Private Sub txt_Atividade_GotFocus(sender As Object, e As EventArgs) Handles txt_Atividade.GotFocus
        Try

            Call ComFocus(Me, txt_Atividade, "Código da Atividade Econômica.", 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Atividade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Atividade.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' Opens the activity search, so the search key works here as it does in the region
                ' and origin boxes.
                Call btn_Atividade_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Atividade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Atividade.KeyPress
        ' This box is filtered with Letras and False, like the free-text fields, not with Numeros.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Atividade_LostFocus(sender As Object, e As EventArgs) Handles txt_Atividade.LostFocus
        Try

            Call SemFocus(Me, txt_Atividade, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "DtAniversario"

    ''' <summary>
    ''' Birthday box, with a caption on entry, a Letras filter on keys and SemFocus on exit.
    ''' </summary>
    Private Sub txt_DtAniversario_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.GotFocus
        Try

            Call ComFocus(Me, txt_DtAniversario, "Data de Aniversário.", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAniversario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAniversario.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_DtAniversario_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAniversario.LostFocus
        Try

            Call SemFocus(Me, txt_DtAniversario, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "CNPJ_CPF"

    ''' <summary>
    ''' Looks up entities whose stored CNPJ/CPF matches the typed one. On a match it tells the user
    ''' and loads that entity through Localizar; with no match it only resets the status bar.
    ''' </summary>
    Private Sub Verifica_CNPJ_CPF_Duplicado()

        Try

            ' The status text is set first and DoEvents follows, so the message is painted before
            ' the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
            Application.DoEvents()

            ' A client-side cursor is set before opening, which lets ADO give a real RecordCount
            ' for the check below.
            Dim Rst_Local As New ADODB.Recordset
            Dim Sql_Local As String

            With Rst_Local
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The stored value goes through LIMPAR_CNPJ_ALFANUMERICO and the typed text through
            ' NUMEROS_STRING, so both sides are compared in the form those database functions
            ' produce, not as raw text. Single quotes in the input are doubled so they stay inside
            ' the SQL string literal.
            Sql_Local = "SELECT CD_ENTIDADE, " &
                "NR_CPFCNPJ, " &
                "DS_ENTIDADE, " &
                "NR_IE, " &
                "DS_FILIAL_ENTIDADE " &
                "FROM DBO.TBL_ENTIDADES " &
                "WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.NUMEROS_STRING('" & Replace(txt_NrCNPJ.Text, "'", "''") & "')"

            ' Abrir_RecordSet gets the method and form names along with the recordset and query,
            ' the same naming used in the error reports.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Local, Sql_Local)
            ' The query text is no longer needed once the recordset is open.
            Sql_Local = String.Empty

            ' Stays empty unless the matching entity lists branches, so the message then shows a
            ' blank line in its place.
            Dim stPermitidoFiliais As New StringBuilder

            ' Any row at all counts as a duplicate; only the current row's fields are read, even
            ' if several entities match.
            If Rst_Local.RecordCount > 0 Then

                ' Entries in DS_FILIAL_ENTIDADE are separated by semicolons; they are shown with
                ' commas, so "1;3" appears as "1,3".
                If Rst_Local.Fields("DS_FILIAL_ENTIDADE").Value.ToString <> "" Then
                    stPermitidoFiliais.Append($"Permitida nas filiais: {Replace(Rst_Local.Fields("DS_FILIAL_ENTIDADE").Value, ";", ",")}")
                End If

                ' Chr(13) splits the message into the owner line, the branch line and the closing
                ' notice.
                MsgBox("CNPJ Já Cadastrado. Para a Entidade: " & Rst_Local.Fields("CD_ENTIDADE").Value & " - " & Rst_Local.Fields("DS_ENTIDADE").Value & Chr(13) &
                       stPermitidoFiliais.ToString & Chr(13) &
                       "Pesquisando Registro.", MsgBoxStyle.Information, My.Application.Info.Title)
                Application.DoEvents()

                ' Focus moves to the code box, when it is enabled, before the record is loaded, so
                ' the user lands on the loaded entity's code.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()

                ' Localizar works on the code placed in Codigo_Pesquisado, so this has to be
                ' assigned before the call.
                Codigo_Pesquisado = Rst_Local.Fields("CD_ENTIDADE").Value
                Call Localizar()

            Else
                ' The no-match path closes the recordset and resets the status on its own, then
                ' exits early so the shared cleanup below is skipped.
                Rst_Local.Close()
                Rst_Local = Nothing
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If
            ' Shared cleanup for the duplicate path, run after Localizar returns.
            Rst_Local.Close()
            Rst_Local = Nothing
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Fantasia"

    ''' <summary>
    ''' Checks that the trade name is present when the user leaves the box.
    ''' </summary>
    Private Sub txt_Fantasia_Validating(sender As Object, e As CancelEventArgs) Handles txt_Fantasia.Validating
        Try

            ' Trim makes a box holding only spaces count as empty. The handler only shows the
            ' error icon; it never sets e.Cancel, so the user can still leave the field.
            If Trim(txt_Fantasia.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears any icon set on an earlier check.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
                If txt_Fantasia.Text = "" Then
                    txt_Fantasia.Text = txt_Entidade.Text
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the region code against TBL_REGIAO when leaving the box, and shows the region's
    ''' description in lbl_Regiao.
    ''' </summary>
    Private Sub txt_Regiao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Regiao.Validating
        Try

            ' When the text equals txt_DescCampo, validation is skipped completely, leaving the
            ' label and error icon as they are.
            If txt_Regiao.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, empty text included, is not looked up: the label and the error are
            ' both cleared and the user may leave.
            If IsNumeric(txt_Regiao.Text) Then

                ' DoEvents repaints the status bar before the query runs, as in the CNPJ/CPF
                ' check.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                Application.DoEvents()

                Dim Rst_Local As New ADODB.Recordset
                Dim Sql_Local As String

                With Rst_Local
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The typed text goes into the WHERE clause as a bare number; the IsNumeric test
                ' above is the only gate on it.
                Sql_Local = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Local, Sql_Local)
                Sql_Local = String.Empty

                ' With code 7, no row means the error icon appears and e.Cancel keeps focus in the
                ' box; a row puts that region's DS_REGIAO in the label and clears the icon.
                If Rst_Local.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling validation keeps focus here until a known code is typed, the text
                    ' is cleared, or something non-numeric is entered.
                    e.Cancel = True
                Else
                    lbl_Regiao.Text = Rst_Local.Fields("DS_REGIAO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' Closed on both outcomes, since the found and not-found branches meet here.
                Rst_Local.Close()
                Rst_Local = Nothing

            Else
                lbl_Regiao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a neighbourhood name, in the same way as the trade name: whitespace counts as
    ''' empty, and the icon is shown without cancelling the focus change.
    ''' </summary>
    Private Sub txt_Bairro_Validating(sender As Object, e As CancelEventArgs) Handles txt_Bairro.Validating
        Try

            If Trim(txt_Bairro.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Nome do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Clears an icon left by an earlier empty entry once a name is typed.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
