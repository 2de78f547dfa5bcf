' Drives the filter fields of the financial maintenance form. The branch and entity codes are
' checked against the database over the shared CnBanco connection, and the matching description is
' shown in a label. The paired Data, Emissão, Baixa, value and document-number boxes are kept in
' step: validating an initial box copies its value into the final box, and validating the final
' box checks it against the initial one. Most fields share one cycle: GotFocus calls ComFocus with
' a prompt, LostFocus calls SemFocus, KeyPress filters each typed character, and Validating checks
' the value. Errors are shown through frm_Principal.ErrorProvider via Provider_Erro. Handlers
' wrapped in Try send exceptions to Trata_Erros with the handler name.
Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' When the box still holds Variaveis.txt_DescCampo, no lookup runs and the error icon
            ' is left as it is.
            If ed_Filial.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If
            ' Only numeric text is looked up. Blank or non-numeric text goes to the Else branch,
            ' which clears the label and the error instead of rejecting the entry.
            If IsNumeric(ed_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread. The message is not reset anywhere in this handler.
                Application.DoEvents()
                Dim rec_Filial As New ADODB.Recordset
                Dim strSQL As String
                With rec_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                End With
                ' The branch code is filtered together with Variaveis.Codigo_Empresa. A branch
                ' code that exists only under another company therefore returns no rows and is
                ' treated as unknown.
                strSQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Filial, strSQL)
                strSQL = String.Empty
                ' With no rows, the error icon is set and e.Cancel keeps focus in the box, so the
                ' user cannot leave until a valid code or non-numeric text is entered.
                If rec_Filial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The first row's DS_FILIAL fills the label, and passing an empty message
                    ' clears any earlier error icon.
                    lbl_Filial.Text = rec_Filial.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                rec_Filial.Close()
                rec_Filial = Nothing
            Else
                ' Clearing the label here stops a description from an earlier valid code from
                ' staying next to a box that no longer holds that code.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set before the search opens, so it holds this form's name plus "_Filial"
            ' and tells the shared state which field asked for the search.
            frm_Nome = Me.Name & "_Filial"
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character is replaced by the character code that NumerosP returns for it, so
        ' NumerosP decides what actually reaches the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same entity search as
            ' the button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        ' Declared before the Try so the Finally block can reach the recordset even when an
        ' exception interrupts the lookup.
        Dim rec_Entidade As ADODB.Recordset = Nothing
        Try
            ' Same early exit as the branch box: while the text equals Variaveis.txt_DescCampo, no
            ' query runs.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then : Exit Sub : End If
            If IsNumeric(txt_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                rec_Entidade = New ADODB.Recordset
                Dim RegistroSQL As String
                With rec_Entidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                End With
                ' Unlike the branch lookup, this query is not filtered by company. It reads the
                ' description and the credit limit of the single matching entity.
                RegistroSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Entidade, RegistroSQL)
                RegistroSQL = String.Empty
                If rec_Entidade.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' The error icon plus e.Cancel holds focus here until the code is corrected or
                    ' replaced with non-numeric text.
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = rec_Entidade.Fields("DS_ENTIDADE").Value
                    ' A credit limit is shown only when it is above zero. For example, a limit of
                    ' 1500 gives the description, nine spaces, then "Limite de Crédito: 1500". A
                    ' limit of zero leaves the name alone. A null limit makes CDbl throw, which
                    ' lands in the Catch.
                    If CDbl(rec_Entidade.Fields("VL_LIMITE").Value) > 0 Then
                        lbl_Entidade.Text = lbl_Entidade.Text & "         " & "Limite de Crédito: " & rec_Entidade.Fields("VL_LIMITE").Value
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
                rec_Entidade.Close()
                ' After a normal run the variable is Nothing by the time Finally executes. If an
                ' exception interrupted the lookup, Finally receives the still-open recordset.
                rec_Entidade = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(rec_Entidade)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name & "_Entidade"
            ' frm_Nome gets the "_Entidade" suffix before the entity search opens, following the
            ' same pattern as the branch button.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each date box filters keystrokes through Numeros, the same helper used by the other date
        ' boxes. The number boxes use NumerosP and the value boxes use NumerosD.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            If Trim(txt_DtInicial.Text) <> "" Then

                ' If Format_Data rejects the text, e.Cancel keeps focus here and Exit Sub skips
                ' the copy into the final box and the icon clearing below.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' A valid initial date is copied into the final box, overwriting whatever it held,
                ' so the range starts as a single day. For example, entering 10/05 sets both boxes
                ' to 10/05 until the final is edited.
                txt_DtFinal.Text = txt_DtInicial.Text

            Else
                ' Blanking the initial date also blanks the final one, so the pair stays empty
                ' together.
                txt_DtFinal.Text = ""
            End If

            ' Both icons are cleared because a new initial date resets the final date and makes
            ' any earlier range error obsolete.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            If Trim(txt_DtFinal.Text) <> "" Then

                ' The final date is formatted by Format_Data first. The comparison below relies on
                ' the text it leaves, and a rejection keeps focus in the box.
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' The range is checked only when the initial box holds a date. For example,
                ' initial 10/05 with final 03/05 shows the error. This sets only an icon, not
                ' e.Cancel, so focus may still leave the box.
                If IsDate(txt_DtInicial.Text) AndAlso CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' A valid or open-ended range clears the icons on both boxes, including one
                    ' left on the initial box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Inside this branch the trimmed text is blank, so IsDate is false and a blank
                ' final date is refilled from the initial box.
                If IsDate(txt_DtFinal.Text) <> True Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try

            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then

                ' Same pattern as the first date pair: an invalid emission date holds focus and
                ' skips the copy below.
                If Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' Copying sets the final emission date equal to the initial one, making a one-day
                ' range until the user changes it.
                txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

            Else
                txt_DtEmissao_Final.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then

                If Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' Checked only when the initial emission date is a date. A final date earlier than
                ' the initial one gets an error icon without cancelling validation.
                If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank final emission date takes the initial date's text, which may itself be
                ' blank.
                If IsDate(txt_DtEmissao_Final.Text) <> True Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtDtBaixaInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDtBaixaInicial.GotFocus
        Call ComFocus(Me, txtDtBaixaInicial, "Data de Baixa Inicial.", 0)
    End Sub

    Private Sub txtDtBaixaInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDtBaixaInicial.LostFocus
        Call SemFocus(Me, txtDtBaixaInicial, 1)
    End Sub

    Private Sub txtDtBaixaInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtBaixaInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDtBaixaInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDtBaixaInicial.Validating
        Try

            If Trim(txtDtBaixaInicial.Text) <> "" Then

                ' An invalid Baixa start date keeps focus and leaves the final box untouched.
                If Format_Data(txtDtBaixaInicial, txtDtBaixaInicial.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' The final Baixa date mirrors the initial one as soon as the initial date is
                ' accepted.
                txtDtBaixaFinal.Text = txtDtBaixaInicial.Text

            Else
                txtDtBaixaFinal.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txtDtBaixaInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtDtBaixaFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtDtBaixaFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDtBaixaFinal.GotFocus
        Call ComFocus(Me, txtDtBaixaFinal, "Data de Baixa Final.", 0)
    End Sub

    Private Sub txtDtBaixaFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDtBaixaFinal.LostFocus
        Call SemFocus(Me, txtDtBaixaFinal, 1)
    End Sub

    Private Sub txtDtBaixaFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtBaixaFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDtBaixaFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDtBaixaFinal.Validating
        Try

            If Trim(txtDtBaixaFinal.Text) <> "" Then

                If Format_Data(txtDtBaixaFinal, txtDtBaixaFinal.Text) = False Then : e.Cancel = True : Exit Sub : End If

                ' A final Baixa date earlier than the initial one is flagged with an error icon
                ' only. A blank or non-date initial box skips the check.
                If IsDate(txtDtBaixaInicial.Text) AndAlso CDate(txtDtBaixaFinal.Text) < CDate(txtDtBaixaInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDtBaixaFinal, "A Data de Baixa Final deve ser Maior que a Data de Baixa Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDtBaixaInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDtBaixaFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank final Baixa date is refilled from the initial box so the range is never
                ' left half-open by the final side.
                If IsDate(txtDtBaixaFinal.Text) <> True Then
                    txtDtBaixaFinal.Text = txtDtBaixaInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives the typed code and the current text of the active control, so whether
        ' a key is accepted can depend on what the box already holds.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try

            ' The initial value is copied into the final box before Formata_Campos runs, so both
            ' boxes go through the same formatting pass.
            txt_VlFinal.Text = txt_VlInicial.Text

            ' Formata_Campos is called after the copy, not before, so the copied final value is
            ' formatted too.
            Call Formata_Campos()

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try

            ' Formatting runs before the comparison so that CDbl reads the texts as Formata_Campos
            ' leaves them.
            Call Formata_Campos()

            ' For example, initial 100 and final 50 shows the error icon without cancelling. If
            ' either text cannot be converted by CDbl, the exception goes to Trata_Erros and no
            ' icon changes.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try

            ' Leaving the initial document number copies it into the final box, so a single number
            ' becomes a one-item range by default.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            ' Both icons are cleared here because the final number has just been reset to match
            ' the initial one.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    Private Sub frm_Financeiro_Manutencao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' Runs once the form is first displayed. Formata_Campos is called before
            ' Habilita_Campo so the fields are formatted before Habilita_Campo is applied with 1
            ' to this form.
            Call Formata_Campos()

            Call Habilita_Campo(CInt(1), Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
