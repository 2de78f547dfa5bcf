' Wires the competitor code fields and the unit value fields of this form to a database lookup, to
' the search and registration forms, and to the save prompt. A numeric competitor code is resolved
' against DBO.TBL_CONCORRENTES, and the DS_CONCORRENTE it finds is shown in the matching label.
' The lookup runs on validation, after the search form returns a code, or after the registration
' form closes. Those paths exchange data through shared variables: Codigo_Pesquisado carries the
' chosen code, frm_Nome and frm_Chamou tell the opened form who called it, and txt_Provider holds
' error text across the modal call. A unit value field takes keys only while its competitor code
' is numeric, runs Formata_Campos on validation, and pressing Enter in the fifth one offers to
' save.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.ConexaoBd

Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the competitor registration form modally for field 4, marking frm_Nome as
    ''' "CHAMOU_CADASTRO" and recording this form in frm_Chamou. When the form closes, it either
    ''' puts the old error text back or looks up the code again.
    ''' </summary>
    Private Sub lkb_Concorrente4_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Concorrente4.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' A non-numeric code leaves Codigo_Pesquisado holding whatever value it already had.
        If IsNumeric(txt_CdConcorrente4.Text) Then
            Codigo_Pesquisado = CLng(txt_CdConcorrente4.Text)
        End If

        ' The current error text is read before the modal form opens so the same text can be put
        ' back if the field turns out unchanged.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CdConcorrente4))

        CentraMDIFilho_Modal(frm_Concorrente)

        ' Unchanged text means there is nothing new to look up, so only the saved error message is
        ' restored.
        If txt_CdConcorrente4.Text = txt_DescCampo Then

            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_CdConcorrente4,
                               txt_Provider,
                               System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Exit Sub
        End If

        If IsNumeric(txt_CdConcorrente4.Text) Then

            Dim e1 As New System.ComponentModel.CancelEventArgs
            ' Calls the validation handler directly so the label is refreshed with what the
            ' registration form may have saved. The CancelEventArgs created here is not read
            ' afterward.
            txt_CdConcorrente4_Validating(Me, e1)
            txt_CdConcorrente4.Focus()

        End If

    End Sub

    Private Sub txt_CdConcorrente5_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CdConcorrente5.GotFocus
        Call ComFocus(Me, txt_CdConcorrente5, "Código do Concorrente.", 0)
    End Sub

    Private Sub txt_CdConcorrente5_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CdConcorrente5.LostFocus
        Call SemFocus(Me, txt_CdConcorrente5, 1)
    End Sub

    Private Sub txt_CdConcorrente5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CdConcorrente5.KeyDown

        Try

            ' The configured key in Cd_Campo_Pesq opens the same competitor search that the button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Concorrente5_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)

        End Try

    End Sub

    Private Sub txt_CdConcorrente5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CdConcorrente5.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_CdConcorrente5_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CdConcorrente5.Validating

        Try

            'pesquisa somente se algo foi mudado
            If txt_CdConcorrente5.Text = txt_DescCampo Then Exit Sub

            ' A non-numeric entry skips the query and passes an empty message to Provider_Erro.
            If IsNumeric(txt_CdConcorrente5.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Concorrente."
                ' Lets the status text paint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim rsConcorrente As New ADODB.Recordset
                ' rsLeitura is a second reference to the same recordset object. Abrir_RecordSet
                ' opens it through rsConcorrente, and all reads go through rsLeitura.
                Dim rsLeitura As ADODB.Recordset = rsConcorrente
                rsLeitura.ActiveConnection = CnBanco
                ' With a client-side cursor, ADO reports a real RecordCount. The zero test below
                ' depends on this, because server-side cursors can report -1.
                rsLeitura.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim vSql As String

                ' For the text "12" this builds "... WHERE (CD_CONCORRENTE = 12)". CLng throws on
                ' a numeric text outside the Long range, and that exception reaches the Catch
                ' below.
                vSql = "SELECT DS_CONCORRENTE FROM DBO.TBL_CONCORRENTES " & "WHERE (CD_CONCORRENTE = " & CLng(txt_CdConcorrente5.Text) & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                     Name,
                                     0,
                                     rsConcorrente,
                                     vSql)
                vSql = ""

                ' Cancelling here keeps focus in the field while the "no competitor" message is
                ' shown.
                If rsLeitura.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_CdConcorrente5,
                                       "Nenhum Concorrente com este Código.",
                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    ' A NULL description leaves the label as it was, while the error text is still
                    ' emptied.
                    If Not IsDBNull(rsLeitura.Fields("DS_CONCORRENTE").Value) Then
                        lbl_Concorrente5.Text = rsLeitura.Fields("DS_CONCORRENTE").Value
                    End If

                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_CdConcorrente5,
                                       "",
                                       System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                End If

                ' Closes the recordset on both the found and not-found paths before the references
                ' are dropped.
                rsLeitura.Close()
                rsConcorrente = Nothing
                rsLeitura = Nothing

            Else
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   txt_CdConcorrente5,
                                   "",
                                   System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)

        End Try

    End Sub

    Private Sub btn_Concorrente5_Click(sender As Object, e As System.EventArgs) Handles btn_Concorrente5.Click

        Try

            ' Sets frm_Nome to this form's name so the search form sees who opened it. That
            ' replaces any "CHAMOU_CADASTRO" value left by the link handlers.
            frm_Nome = Name

            Call Centra_Pesquisa(frm_PesqConcorrentes, "frm_Avaliacao_Mercado", False, False)

            ' Zero is the value that leaves the field untouched. Any other code is written into
            ' the text box and validated at once, so the label fills without a focus change.
            If Codigo_Pesquisado <> 0 Then

                txt_CdConcorrente5.Text = Codigo_Pesquisado

                Dim e1 As New System.ComponentModel.CancelEventArgs
                txt_CdConcorrente5_Validating(sender, e1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the field 4 link, applied to competitor field 5.
    ''' </summary>
    Private Sub lkb_Concorrente5_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Concorrente5.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_CdConcorrente5.Text) Then
            Codigo_Pesquisado = CLng(txt_CdConcorrente5.Text)
        End If

        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CdConcorrente5))

        CentraMDIFilho_Modal(frm_Concorrente)

        If txt_CdConcorrente5.Text = txt_DescCampo Then

            Call Provider_Erro(frm_Principal.ErrorProvider,
                               txt_CdConcorrente5,
                               txt_Provider,
                               System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Exit Sub
        End If

        If IsNumeric(txt_CdConcorrente5.Text) Then

            Dim e1 As New System.ComponentModel.CancelEventArgs
            txt_CdConcorrente5_Validating(Me, e1)
            txt_CdConcorrente5.Focus()

        End If

    End Sub

    Private Sub txt_VlUnit_Concorrente1_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente1.GotFocus
        Call ComFocus(Me, txt_VlUnit_Concorrente1, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnit_Concorrente1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnit_Concorrente1.KeyPress

        ' Marking the key handled discards it, so nothing can be typed here until competitor code
        ' 1 holds a number. KeyChar is still run through NumerosD below.
        If Not IsNumeric(txt_CdConcorrente1.Text) Then
            e.Handled = True
        End If

        ' NumerosD receives the key's character code and the text of the focused control, which
        ' during typing is this field. Its result is turned back into the character that gets
        ' inserted.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnit_Concorrente1_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente1.LostFocus
        Call SemFocus(Me, txt_VlUnit_Concorrente1, 1)
    End Sub

    Private Sub txt_VlUnit_Concorrente1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnit_Concorrente1.Validating

        Try

            ' Formata_Campos runs only when the text differs from txt_DescCampo. The same test
            ' guards every unit value field below.
            If txt_VlUnit_Concorrente1.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)

        End Try

    End Sub

    Private Sub txt_VlUnit_Concorrente2_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente2.GotFocus
        Call ComFocus(Me, txt_VlUnit_Concorrente2, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnit_Concorrente2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnit_Concorrente2.KeyPress

        ' Blocks typing until competitor code 2 is numeric.
        If Not IsNumeric(txt_CdConcorrente2.Text) Then
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnit_Concorrente2_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente2.LostFocus
        Call SemFocus(Me, txt_VlUnit_Concorrente2, 1)
    End Sub

    Private Sub txt_VlUnit_Concorrente2_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnit_Concorrente2.Validating


        Try

            If txt_VlUnit_Concorrente2.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnit_Concorrente3_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente3.GotFocus
        Call ComFocus(Me, txt_VlUnit_Concorrente3, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnit_Concorrente3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnit_Concorrente3.KeyPress

        ' Blocks typing until competitor code 3 is numeric.
        If Not IsNumeric(txt_CdConcorrente3.Text) Then
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnit_Concorrente3_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente3.LostFocus
        Call SemFocus(Me, txt_VlUnit_Concorrente3, 1)
    End Sub

    Private Sub txt_VlUnit_Concorrente3_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnit_Concorrente3.Validating


        Try

            If txt_VlUnit_Concorrente3.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnit_Concorrente4_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente4.GotFocus
        Call ComFocus(Me, txt_VlUnit_Concorrente4, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnit_Concorrente4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnit_Concorrente4.KeyPress

        ' Blocks typing until competitor code 4 is numeric.
        If Not IsNumeric(txt_CdConcorrente4.Text) Then
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnit_Concorrente4_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente4.LostFocus
        Call SemFocus(Me, txt_VlUnit_Concorrente4, 1)
    End Sub

    Private Sub txt_VlUnit_Concorrente4_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnit_Concorrente4.Validating

        Try

            If txt_VlUnit_Concorrente4.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)
        End Try

    End Sub

    Private Sub txt_VlUnit_Concorrente5_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente5.GotFocus
        Call ComFocus(Me, txt_VlUnit_Concorrente5, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnit_Concorrente5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnit_Concorrente5.KeyDown


        ' Only a modifier state of exactly Control is excluded. Plain Enter (no modifiers) opens
        ' the prompt, Ctrl+Enter does not, and Ctrl+Shift+Enter does, because its Modifiers value
        ' is not Control alone.
        If e.Modifiers <> Keys.Control Then

            If e.KeyCode = Keys.Enter Then
                ' vbDefaultButton2 makes No the default button, so a second Enter dismisses the
                ' prompt without saving. Gravar(0) runs only on Yes.
                If MsgBox("Confirma Gravar o Avaliação?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If

            End If

        End If

    End Sub

    Private Sub txt_VlUnit_Concorrente5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnit_Concorrente5.KeyPress

        ' Blocks typing until competitor code 5 is numeric.
        If Not IsNumeric(txt_CdConcorrente5.Text) Then
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnit_Concorrente5_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnit_Concorrente5.LostFocus
        Call SemFocus(Me, txt_VlUnit_Concorrente5, 1)
    End Sub

    Private Sub txt_VlUnit_Concorrente5_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnit_Concorrente5.Validating

        Try

            ' Unchanged text skips reformatting. Otherwise Formata_Campos runs, and any exception
            ' goes to Trata_Erros together with this handler's name.
            If txt_VlUnit_Concorrente5.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Name,
                             Nothing)
        End Try

    End Sub

End Class
