' Handles data entry on a budgeted-cost form: a branch code, a cost-center code, a start/end date
' pair and a budgeted value. The Validating handlers look codes up through ADODB recordsets on the
' shared CnBanco connection. A match puts the description in a label; a miss shows an error icon
' on frm_Principal's ErrorProvider and cancels the focus change. KeyPress handlers pass every
' typed character through Numeros or NumerosD, and a search key or button opens a lookup form
' after storing this form's name in frm_Nome. Pressing Enter on the value box confirms and calls
' Gravar(0), choosing between a new and an existing record by whether lbl_Cod holds a number.
Imports ADODB

Partial Public Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty branch code only shows the required-field error and does not set e.Cancel, so focus
    ''' can still leave the box; only a numeric code that is not found keeps focus here.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else

                'se o campo muder o valor da variável txt_Descampo será alterado, com isso, não salva na base de dados.
                If txt_Filial.Text = txt_DescCampo Then
                    ' Leaving early skips the lookup, so lbl_Filial and the error icon keep
                    ' whatever state they already had.
                    Exit Sub
                End If

                If IsNumeric(txt_Filial.Text) = True Then
                    ' The status text is set and then DoEvents runs so the message is painted
                    ' before the blocking query starts.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                    'Para Apresentação da Tela
                    Application.DoEvents()

                    Dim Tb4 As New ADODB.Recordset
                    Dim SQLC4 As String
                    With Tb4
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is used so that RecordCount returns the real number
                        ' of rows, which the test below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The branch text is placed in the query as typed, while the company code goes
                    ' through Val, so an empty company box becomes 0 and "12abc" becomes 12.
                    SQLC4 = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " And CD_EMPRESA = " & Val(txt_Empresa.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString(), Me.Name, 0, Tb4, SQLC4)
                    SQLC4 = String.Empty

                    ' Zero rows means the branch does not exist for this company, so the error is
                    ' shown and e.Cancel keeps the user in the box until a valid code is typed.
                    If Tb4.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = (Tb4.Fields("DS_FILIAL").Value)
                        ' An empty message clears any icon left by an earlier failed check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released here, but the status bar text set above
                    ' is not reset.
                    Tb4.Close()
                    Tb4 = Nothing
                Else
                    lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        'Exibe a tela de Pesquisa de Filial
        frm_Nome = Me.Name
        ' frm_Nome is a shared variable set just before the search form opens, so it names this
        ' form while that search is shown.
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub

    ''' <summary>
    ''' This handler is also wired to txtContaGerencial, so it passes the box that raised the event.
    ''' </summary>
    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus, txtContaGerencial.GotFocus
        ' Both boxes show the same cost-center help text, including txtContaGerencial.
        Call ComFocus(Me, sender, "Código do Centro de Custos.", 0)

    End Sub

    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus, txtContaGerencial.LostFocus
        Call SemFocus(Me, sender, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            Select Case e.KeyCode
                ' Cd_Campo_Pesq is compared against the pressed key, so the configured search key
                ' opens the cost-center search exactly as the button does.
                Case Cd_Campo_Pesq
                    Call btn_Centro_Custo_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the branch code, an empty cost center is accepted: the icon and the description are
    ''' cleared and e.Cancel stays false.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            If txt_Centro_Custo.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                lbl_Centro_Custo.Text = ""
            Else

                If IsNumeric(txt_Centro_Custo.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                    'Para Apresentação da Tela
                    Application.DoEvents()

                    Dim Tb2 As New ADODB.Recordset
                    Dim STt2 As String
                    With Tb2
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Only rows with X_ATIVO = 1 and X_TIPO_CONTA = 'A' match, so a code that
                    ' exists but is inactive or of another type is reported as not found and focus
                    ' is held.
                    STt2 = "SELECT DS_CENTRO_CUSTO " & _
                           "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                           "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " And CD_EMPRESA = " & Val(txt_Empresa.Text) & _
                           " And X_ATIVO = 1 And X_TIPO_CONTA = 'A' "

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name.ToString(), Me.Name, 0, Tb2, STt2)
                    STt2 = String.Empty

                    If Tb2.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = Tb2.Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Tb2.Close()
                    Tb2 = Nothing
                Else
                    lbl_Centro_Custo.Text = ""
                    ' Non-numeric text clears the description and shows the required message, but
                    ' it does not cancel, so the user can leave the box.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicio.GotFocus
        Call ComFocus(Me, txt_DtInicio, "Data de Início.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicio.LostFocus
        Call SemFocus(Me, txt_DtInicio, 1)
    End Sub

    Private Sub txt_DtInicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            If Trim(txt_DtInicio.Text) <> "" Then
                ' Format_Data receives both the box and its text; a False result keeps focus in
                ' the box, while an empty date is allowed through.
                If Format_Data(txt_DtInicio, txt_DtInicio.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtFim_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFim.GotFocus
        Call ComFocus(Me, txt_DtFim, "Data de Fim.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFim.LostFocus
        Call SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFim_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating
        Try

            If Trim(txt_DtFim.Text) <> "" Then
                If Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                    e.Cancel = True
                End If

                ' The range check runs only when both boxes parse as dates; for example, a start
                ' of 10/05 and an end of 01/05 puts the error on the start box.
                If IsDate(txt_DtInicio.Text) And IsDate(txt_DtFim.Text) Then
                    If CType(txt_DtFim.Text, Date) < CType(txt_DtInicio.Text, Date) Then
                        ' The error is attached to txt_DtInicio and e.Cancel is not set, so focus
                        ' still moves on.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlOrcado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOrcado.GotFocus
        Call ComFocus(Me, txt_VlOrcado, "Valor Orçado.", 0)
    End Sub

    Private Sub txt_VlOrcado_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlOrcado.KeyPress

        ' If the box already holds non-numeric text, the key is marked handled and dropped; the
        ' character is still rewritten by NumerosD below.
        If txt_VlOrcado.Text <> "" AndAlso IsNumeric(txt_VlOrcado.Text) = False Then
            e.Handled = True
        End If

        ' NumerosD also receives the active control's current text, which is this box while it has
        ' focus, so it can decide based on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlOrcado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlOrcado.LostFocus
        Call SemFocus(Me, txt_VlOrcado, 1)
    End Sub

    Private Sub txt_VlOrcado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlOrcado.Validating
        Try
            ' The same txt_DescCampo comparison as the branch box skips reformatting when the text
            ' equals that shared value.
            If txt_VlOrcado.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlOrcado_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlOrcado.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops Enter from reaching KeyPress, so NumerosD never sees it.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod is treated as a record with no code yet; the prompt
                ' defaults to No, and Gravar(0) runs only on Yes.
                If Not IsNumeric(lbl_Cod.Text) Then
                    If MsgBox("Confirma Lançamento?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If

                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else

                    ' For a record that already has a code, saving needs the X_ALTERAR permission
                    ' and a disabled btn_Editar; otherwise Enter does nothing.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString, Me.Name, Nothing)
        End Try

    End Sub

End Class
