' Drives the filter fields of a batch cheque-printing screen. Branch and entity codes are checked
' against the database. Date, value and document-number ranges are checked or copied between their
' boxes. Two buttons mark or unmark every row of a per-user temporary table. The text boxes share
' one handler pattern: GotFocus calls ComFocus with a hint, LostFocus calls SemFocus, KeyPress
' swaps the typed character through a filter function, and Validating reports through
' Provider_Erro on frm_Principal's ErrorProvider. Typing an initial date, value or document number
' copies it into the matching final box, so each range starts as a single value.
Partial Public Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        Try
            ' SemFocus is called with 1 here as in every LostFocus handler of this form, while the
            ' ComFocus argument differs: 1 for the Filial and Entidade code boxes, 0 for the date,
            ' value and document boxes.
            call SemFocus(Me, txt_Filial, 1)

        Catch Exception As System.Exception
            ' The report joins the exception text, a new line and the name of the running handler,
            ' which reflection resolves to txt_Filial_LostFocus here. The error is handled on the
            ' spot and not rethrown, and every Catch in this form uses the same pattern.
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        ' The typed character is turned into its code, passed through Numerosp, and replaced by
        ' the character for whatever code comes back. The same filter guards the Entidade and
        ' document-number boxes.
        e.KeyChar = Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' Only the key equal to Cd_Campo_Pesq opens the branch search; every other key passes
            ' through untouched.
            if e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' When the box holds the same text as txt_DescCampo, validation ends here and leaves
            ' the label and error icon as they were.
            if txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' Text that fails IsNumeric, including an empty box, skips the lookup: the label is
            ' blanked and validation is not cancelled.
            If isnumeric(txt_Filial.Text)  Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status text paint before the database call blocks the UI
                ' thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                ' Rst and Connect refer to the same recordset, so setting up Connect also sets up
                ' the object handed to Abrir_RecordSet below.
                Dim Connect As ADODB.Recordset = Rst
                With Connect
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used because ADO gives a real RecordCount with it,
                    ' and the count test below depends on that.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is matched within the current company as well. For example, typing 3
                ' builds the filter CD_FILIAL = 3 AND CD_EMPRESA = Codigo_Empresa, so a branch
                ' that exists only under another company counts as not found.
                Dim strSql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, strSql)

                strSql = string.Empty

                If Connect.RecordCount = 0 Then

                    call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in the box until a known branch
                    ' code or a non-numeric value is entered.
                    e.Cancel = True

                Else

                    ' The description is read from the first row returned.
                    lbl_Filial.Text = Connect.Fields("DS_FILIAL").Value
                    call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                ' Both variables point at one recordset, so it is closed once and both names are
                ' released.
                Connect.Close()
                Rst = Nothing
                Connect = Nothing

            Else

                lbl_Filial.Text = ""
                call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' This handler has no Handles clause; the KeyDown handler above calls it.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' The shared frm_Nome is set before Centra_Pesquisa, so it already holds this form's
            ' name while the search form runs.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

        Try
            call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

        Try
            call SemFocus(Me, txt_Entidade, 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

        e.KeyChar = Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            ' Reuses the KeyDown path of the branch box, opening the entity search instead.
            if e.KeyCode = Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            ' Matching txt_DescCampo exits before any lookup, as in the branch box.
            if txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If isnumeric(txt_Entidade.Text)  Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Connect As ADODB.Recordset = Rst
                With Connect
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Unlike the branch lookup, this query has no company filter, so any entity code
                ' in TBL_ENTIDADES is accepted.
                Dim strSql As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, strSql)

                strSql = string.Empty

                If Connect.RecordCount = 0 Then

                    call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' An unknown entity code keeps focus here; a non-numeric or empty entry is
                    ' allowed and only blanks the label.
                    e.Cancel = True

                Else

                    lbl_Entidade.Text = Connect.Fields("DS_ENTIDADE").Value
                    call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                Connect.Close()
                Rst = Nothing
                Connect = Nothing

            Else

                lbl_Entidade.Text = ""
                call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            frm_Nome = Me.Name
            ' frm_Nome again takes this form's name before the entity search opens.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' These date handlers have no Try block, so an exception from ComFocus, SemFocus or Numeros is
    ''' not routed to Trata_Erros.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus

        call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)

    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus

        call SemFocus(Me, txt_DtInicial, 1)

    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress

        ' Date boxes use the Numeros filter instead of Numerosp.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If Trim(txt_DtInicial.Text) <> "" Then

                ' Format_Data gets the box itself along with its text. Both the success test and
                ' the copy into txt_DtFinal happen after the call returns.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then

                    ' An invalid date keeps focus here, and Exit Sub skips the Provider_Erro calls
                    ' below, leaving the error state untouched.
                    e.Cancel = True

                    Exit Sub

                Else

                    ' Every accepted initial date overwrites the final date. For example, entering
                    ' 10/05 sets both boxes to 10/05, and the user widens the range by editing the
                    ' final box.
                    txt_DtFinal.Text = txt_DtInicial.Text

                End If

            Else

                ' Clearing the initial date also clears the final date, so the range is empty on
                ' both ends.
                txt_DtFinal.Text = ""

            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus

        call ComFocus(Me, txt_DtFinal, "Data Final.", 0)

    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus

        call SemFocus(Me, txt_DtFinal, 1)

    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If Trim(txt_DtFinal.Text) <> "" Then

                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then

                    e.Cancel = True

                    Exit Sub

                End If

                ' The comparison runs only when the initial box holds a date; with a blank initial
                ' date, any valid final date is accepted. CDate parses by the current culture.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then

                    ' The message is shown, but e.Cancel stays False, so focus may still leave
                    ' with a final date earlier than the initial one. For example, an initial
                    ' 10/05 and a final 01/05 flag this error without blocking.
                    call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                Else

                    call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

            Else

                ' This branch is reached only when the final box is blank or whitespace, and such
                ' text is never a date, so the test is always true here.
                If IsDate(txt_DtFinal.Text) = False Then

                    ' A cleared final date is refilled from the initial date. For example, an
                    ' initial 10/05 and a blank final give 10/05 again.
                    txt_DtFinal.Text = txt_DtInicial.Text

                End If

            End If

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus

        Try
            call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus

        Try
            call SemFocus(Me, txt_VlInicial, 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress

        ' The value filter NumerosD gets both the key code and the current text of the active
        ' control, the box being typed in.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating

        Try

            ' The copy comes before Formata_Campos, so the formatting pass already sees the
            ' initial value in both boxes.
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()

            ' Value validation never cancels, so focus always moves on from this box.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus

        Try
            call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus

        Try
            call SemFocus(Me, txt_VlFinal, 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating

        Try

            Call Formata_Campos()

            ' Both boxes go through CDbl after Formata_Campos. Text CDbl cannot convert raises an
            ' exception that goes to Trata_Erros, with no icon and no cancel. For example, an
            ' initial 100 and a final 50 flag the error but do not block focus.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then

                ' Like the date range, a reversed value range is only flagged, not blocked.
                call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else

                call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus

        Try
            call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress

        ' Document-number boxes use the same Numerosp filter as the code boxes.
        e.KeyChar = Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus

        Try
            call SemFocus(Me, txt_NrDocumento_Inicial, 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus

        Try
            call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress

        e.KeyChar = Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus

        Try
            call SemFocus(Me, txt_NrDocumento_Final, 1)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on Shown, after the first paint, and loads the form's settings before Formata_Campos
    ''' formats the fields.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Impressao_Coletiva_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' The button does not search itself. It sends the key named by
            ' Busca_Descricao_Tecla(Cd_Pesquisar) wrapped in braces, the SendKeys form for named
            ' keys. The search therefore runs through whatever key handling reacts to that key,
            ' the same path as the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Leaving works the same way, by sending the key tied to Cd_Sair to the focused
            ' control.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click

        Try
            ' Type_Cast runs on the whole form first, and Formata_Campos then reapplies the field
            ' formatting, the same call used on Shown.
            Call Type_Cast(Me)

            Call Formata_Campos()

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating

        Try

            ' The final document number is overwritten on every validation of the initial one,
            ' mirroring the date and value boxes. There is no range check between the two numbers.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Only rows of the current user (Codigo_Usuario) in the temporary table are set to
            ' X_GERAR = 1, so other users' marks in the same table stay as they are.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            ' The grid is reloaded after the update so it shows the new marks.
            Call Carrega_Grid()

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Same as the previous handler but sets X_GERAR to 0 for this user's rows, then
            ' reloads the grid.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_IMPRESSAO_COLETIVA SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Call Carrega_Grid()

        Catch Exception As System.Exception
            call Trata_Erros(Exception.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Despite the Emissao handler names, these three handle txt_DtInicial_BomPara. The hint text
    ''' is the emission-date one.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial_BomPara.GotFocus
        call ComFocus(Me, txt_DtInicial_BomPara, "Data de Emissão Inicial.", 0)

    End Sub
    Private Sub txt_DtInicial_Emissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial_BomPara.LostFocus
        call SemFocus(Me, txt_DtInicial_BomPara, 1)

    End Sub
    Private Sub txt_DtInicial_Emissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_BomPara.KeyPress
        ' This box gets the same Numeros filter as the other date boxes. Like them, its focus and
        ' keypress handlers have no Try block.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
