' Handles input for one company-code box and five accounting-account code boxes on this form, each
' wired the same way. KeyPress passes every typed character through Numeros. KeyDown turns the
' Cd_Campo_Pesq key into a click on the matching lookup button. Validating looks the code up
' through the shared CnBanco connection, then either shows the description in the paired label or
' flags the box and keeps focus in it. Lookup buttons store a caller name in the shared frm_Nome
' before opening a search form through Centra_Pesquisa. Account lookups are also filtered by the
' shared Codigo_Empresa value.
Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the keystroke with the character whose code Numeros returns for the typed
    ''' character's code, so what this box accepts is decided inside Numeros.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            Select Case e.KeyCode

                ' Only the key equal to Cd_Campo_Pesq has an effect. It runs the same company
                ' search as clicking btn_Empresa, and the key arguments are passed on as plain
                ' EventArgs.
                Case Cd_Campo_Pesq

                    Call btn_Empresa_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Runs when focus tries to leave the company box. A non-numeric entry, including an empty box,
    ''' clears the description and shows the required-code error without cancelling, so the user can
    ''' still move on. A numeric code with no matching row cancels validation and keeps focus here.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' Text equal to txt_DescCampo skips every check and leaves the label and error icon as
            ' they were.
            If txt_Empresa.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Empresa.Text) Then

                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)


            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."

                ' DoEvents lets the status bar repaint the waiting message before the synchronous
                ' query holds the UI thread.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count. With a
                    ' server-side cursor it can come back as -1, and the zero test below would
                    ' then never catch an empty result.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' With 12 typed, the statement ends in WHERE CD_EMPRESA = 12, and the text
                    ' goes in unquoted as a numeric literal.
                    Seleciona = ("SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    ' The statement text is not read again once the recordset is open.
                    Seleciona = String.Empty

                    ' Zero rows means an unknown code: show the error and set Cancel so focus
                    ' stays in the box.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Any row found fills the label with its DS_EMPRESA. An empty message then
                        ' clears an icon left by an earlier failed attempt.
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed and released on both branches before the handler
                    ' ends.
                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            ' The report carries the handler name, taken by reflection, and the form name.
            ' e.Cancel is not set here, so a lookup that throws still lets focus leave.
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            ' frm_Nome is set before the search opens. The bare form name marks the company box,
            ' while each account button stores this name plus its own suffix.
            frm_Nome = Me.Name

            ' Opens frm_PesqEmpresa through Centra_Pesquisa with the name string frm_Empresa and
            ' both flags off.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Juros_Rec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Juros_Rec.GotFocus

        ' Gives ComFocus the hint text for this box. The LostFocus handler below calls SemFocus
        ' with the same box and the same 1, so the two calls pair up on each focus change.
        Call ComFocus(Me, txt_Conta_CTB_Juros_Rec, "Código da Conta Contábil Juros de Recebimentos.", 1)

    End Sub
    Private Sub txt_Conta_CTB_Juros_Rec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Juros_Rec.LostFocus

        Call SemFocus(Me, txt_Conta_CTB_Juros_Rec, 1)

    End Sub
    Private Sub txt_Conta_CTB_Juros_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Juros_Rec.KeyDown

        Try

            Select Case e.KeyCode

                ' The search key opens the account lookup exactly as the button does.
                Case Cd_Campo_Pesq

                    Call btn_Conta_CTC_Juros_Rec_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Juros_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Juros_Rec.KeyPress

        ' Same keystroke filtering through Numeros as the company box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Unlike the company box, a non-numeric or empty entry passes quietly: the label and any error
    ''' icon are cleared and focus may leave. Only a numeric code that matches nothing blocks the
    ''' user.
    ''' </summary>
    Private Sub txt_Conta_CTB_Juros_Rec_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Juros_Rec.Validating

        Try

            ' A txt_DescCampo value bypasses the lookup entirely.
            If txt_Conta_CTB_Juros_Rec.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Conta_CTB_Juros_Rec.Text) Then

                lbl_Conta_CTB_Juros_Rec.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Juros."

                ' Repaint the status message before the query blocks.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    ' A client cursor is needed so the RecordCount test below is reliable.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' With 305 typed and Codigo_Empresa 1, the statement reads WHERE CD_CONTA =
                    ' 305 AND CD_EMPRESA = 1 AND X_TIPO = 0. A code that exists only under another
                    ' company, or with another X_TIPO, therefore counts as not found.
                    Seleciona = ("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Juros_Rec.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0")

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    Seleciona = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Rec, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Cancelling holds focus in the box until a valid code is entered.
                        e.Cancel = True

                    Else

                        ' Only DS_CONTA is selected, so the label shows the first matching row's
                        ' description and the error icon is cleared.
                        lbl_Conta_CTB_Juros_Rec.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Juros_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Release the recordset on both outcomes.
                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Conta_CTC_Juros_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB_Juros_Rec.Click

        Try

            ' The _JurosRec suffix is the only difference from the other account buttons, which
            ' open the same frm_PesqContabil_Plano_Contas search with the same arguments. It is
            ' what tells this box apart in frm_Nome.
            frm_Nome = Me.Name & "_JurosRec"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Rec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Descontos_Rec.GotFocus

        ' Hint text for the receipts-discount account. SemFocus below undoes it with the same 1.
        Call ComFocus(Me, txt_Conta_CTB_Descontos_Rec, "Código da Conta Contábil Descontos de Recebimentos.", 1)

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Rec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Descontos_Rec.LostFocus

        Call SemFocus(Me, txt_Conta_CTB_Descontos_Rec, 1)

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Descontos_Rec.KeyDown

        Try

            Select Case e.KeyCode

                ' Routes the search key to this box's lookup button.
                Case Cd_Campo_Pesq

                    Call btn_Conta_CTC_Descontos_Rec_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Rec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Descontos_Rec.KeyPress

        ' Keystroke filtering is delegated to Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Same rules as the interest box: an empty or non-numeric entry is optional and clears the
    ''' label, and an unknown numeric code cancels validation.
    ''' </summary>
    Private Sub txt_Conta_CTB_Descontos_Rec_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Descontos_Rec.Validating

        Try

            ' A txt_DescCampo value leaves the box unchecked.
            If txt_Conta_CTB_Descontos_Rec.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Conta_CTB_Descontos_Rec.Text) Then

                lbl_Conta_CTB_Descontos_Rec.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Rec. Descontos."

                ' Let the waiting message show before the query runs on the UI thread.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Filtered by company and X_TIPO = 0 like the other account lookups. For
                    ' example, 410 under company 2 looks for CD_CONTA = 410 AND CD_EMPRESA = 2.
                    Seleciona = ("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Descontos_Rec.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0")

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    Seleciona = String.Empty

                    ' No row: report the unknown code and keep focus here.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Rec, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Found: show the description and clear any earlier error icon.
                        lbl_Conta_CTB_Descontos_Rec.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Close and drop the recordset so it does not stay tied to CnBanco.
                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Conta_CTC_Descontos_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB_Descontos_Rec.Click

        Try

            ' The _DescontosRec suffix is the only value that distinguishes this call from the
            ' other account buttons.
            frm_Nome = Me.Name & "_DescontosRec"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Rec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Variacao_Rec.GotFocus

        ' Hint text for the receipts-variation account box.
        Call ComFocus(Me, txt_Conta_CTB_Variacao_Rec, "Código da Conta Contábil Variação de Recebimentos.", 1)

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Rec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Variacao_Rec.LostFocus

        Call SemFocus(Me, txt_Conta_CTB_Variacao_Rec, 1)

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Rec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Variacao_Rec.KeyDown

        Try

            Select Case e.KeyCode

                ' The search key triggers the same search as the variation button.
                Case Cd_Campo_Pesq

                    Call btn_Conta_CTC_Variacao_Rec_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Rec_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Variacao_Rec.KeyPress

        ' Typed characters go through Numeros before reaching the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' An empty or non-numeric entry is accepted and clears the description. A numeric code must
    ''' exist for the current company with X_TIPO = 0, or validation is cancelled.
    ''' </summary>
    Private Sub txt_Conta_CTB_Variacao_Rec_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Variacao_Rec.Validating

        Try

            ' A txt_DescCampo value skips validation.
            If txt_Conta_CTB_Variacao_Rec.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Conta_CTB_Variacao_Rec.Text) Then

                lbl_Conta_CTB_Variacao_Rec.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Red. Variação."

                ' DoEvents makes the status text visible before the lookup blocks.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The company filter comes from Codigo_Empresa, not from the company box on
                    ' this form, so the account is checked against that shared value.
                    Seleciona = ("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Variacao_Rec.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0")

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    Seleciona = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Rec, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Cancel keeps focus in the box after an unknown code.
                        e.Cancel = True

                    Else

                        ' First row's description goes to the label, and the empty message clears
                        ' the icon.
                        lbl_Conta_CTB_Variacao_Rec.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Rec, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Conta_CTC_Variacao_Rec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB_Variacao_Rec.Click

        Try

            ' The _VariacaoRec suffix marks this box in frm_Nome before the shared
            ' chart-of-accounts search opens.
            frm_Nome = Me.Name & "_VariacaoRec"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Pag_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Variacao_Pag.GotFocus

        ' Hint text for the payments-variation account box.
        Call ComFocus(Me, txt_Conta_CTB_Variacao_Pag, "Código da Conta Contábil Variação de Pagamentos.", 1)

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Pag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Variacao_Pag.LostFocus

        Call SemFocus(Me, txt_Conta_CTB_Variacao_Pag, 1)

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Pag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Variacao_Pag.KeyDown

        Try

            Select Case e.KeyCode

                ' Only the search key is handled. Every other key passes through unchanged.
                Case Cd_Campo_Pesq

                    Call btn_Conta_CTC_Variacao_Pag_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Variacao_Pag_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Variacao_Pag.KeyPress

        ' Same Numeros filter as every other code box here.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Blank or non-numeric is allowed and clears the label. An unknown numeric code cancels and
    ''' keeps focus.
    ''' </summary>
    Private Sub txt_Conta_CTB_Variacao_Pag_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Variacao_Pag.Validating

        Try

            ' A txt_DescCampo value returns before any check.
            If txt_Conta_CTB_Variacao_Pag.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Conta_CTB_Variacao_Pag.Text) Then

                lbl_Conta_CTB_Variacao_Pag.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Pag, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Rec. Pagto."

                ' Repaint the status message before the synchronous query.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For 720 under company 3, the statement reads WHERE CD_CONTA = 720 AND
                    ' CD_EMPRESA = 3 AND X_TIPO = 0.
                    Seleciona = ("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Variacao_Pag.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0")

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    Seleciona = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Pag, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Cancel so the user must correct the unknown code.
                        e.Cancel = True

                    Else

                        ' Found: show DS_CONTA and clear any icon left by an earlier failed try.
                        lbl_Conta_CTB_Variacao_Pag.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Variacao_Pag, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Conta_CTC_Variacao_Pag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB_Variacao_Pag.Click

        Try

            ' The _VariacaoPag suffix is what the shared frm_Nome holds while the
            ' chart-of-accounts search is open for this box.
            frm_Nome = Me.Name & "_VariacaoPag"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Pag_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Descontos_Pag.GotFocus

        ' Hint text for the payments-discount account box, paired with SemFocus on leaving.
        Call ComFocus(Me, txt_Conta_CTB_Descontos_Pag, "Código da Conta Contábil Descontos de Pagamentos.", 1)

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Pag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB_Descontos_Pag.LostFocus

        Call SemFocus(Me, txt_Conta_CTB_Descontos_Pag, 1)

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Pag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB_Descontos_Pag.KeyDown

        Try

            Select Case e.KeyCode

                Case Cd_Campo_Pesq

                    ' The search key is forwarded to this box's lookup button handler.
                    Call btn_Conta_CTC_Descontos_Pag_Click(sender, e)

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Conta_CTB_Descontos_Pag_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Descontos_Pag.KeyPress

        ' Typed characters are filtered through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Follows the same account rules: optional when blank or non-numeric, and blocking when a
    ''' numeric code is not found for Codigo_Empresa with X_TIPO = 0.
    ''' </summary>
    Private Sub txt_Conta_CTB_Descontos_Pag_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Descontos_Pag.Validating

        Try

            ' A txt_DescCampo value is left unchecked.
            If txt_Conta_CTB_Descontos_Pag.Text = txt_DescCampo Then

                Exit Sub

            End If

            If Not IsNumeric(txt_Conta_CTB_Descontos_Pag.Text) Then

                lbl_Conta_CTB_Descontos_Pag.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Pag, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Pagto. Descontos."

                ' Show the waiting message before the query runs.
                Application.DoEvents()

                Dim Consulta As New ADODB.Recordset
                Dim Seleciona As String

                With Consulta

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Lookup is filtered by the shared company code and X_TIPO = 0, like the other
                    ' account boxes.
                    Seleciona = ("SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Descontos_Pag.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0")

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Consulta, Seleciona)

                    Seleciona = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Pag, "Nenhuma Conta Contábil com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Keep focus here until the code matches a row.
                        e.Cancel = True

                    Else

                        ' Fill the description and clear the error icon.
                        lbl_Conta_CTB_Descontos_Pag.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Descontos_Pag, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Consulta = Nothing

                End With

            End If

        Catch EX As Exception

            ' Errors are reported with this handler's name and the form name. Validation is not
            ' cancelled, so focus may leave after a failure.
            Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
