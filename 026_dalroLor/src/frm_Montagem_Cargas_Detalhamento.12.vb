' Handlers for the load-detail form's filter fields: branch, region, NFe key, loading date and
' situation. Code fields open a search window on the search key or button, and on leaving they are
' checked against the database over CnBanco, with the matching description shown in a label. Each
' lookup runs the same steps: post a status message, open a client-side recordset through
' Abrir_RecordSet, then either cancel validation and show an error or fill the label and clear the
' error. The NFe key, once valid, runs Pesquisar, and every handler sends exceptions to
' Trata_Erros.
Imports ADODB
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing the KeyEventArgs straight to the click handler works because it derives from
    ''' EventArgs.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' ********************************************************************************
            ' Verifica se o usuário quer utilizar a pesquisa
            '*********************************************************************************
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch Ex As Exception

            ' The error text carries the handler's name, taken by reflection, so Trata_Erros can
            ' report which event failed on this form.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' When the box holds exactly the text in txt_DescCampo, the lookup is skipped and
            ' focus leaves without any check.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, never reaches the database: it falls to
            ' the Else branch, which clears the label and the error and lets focus leave.
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rsDetalhe As New ADODB.Recordset
                Dim sSql As String

                With rsDetalhe

                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; a
                    ' server-side forward-only cursor would report -1, and the zero test below
                    ' would not work.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must also belong to Codigo_Empresa, so a code that exists only
                    ' under another company is rejected as not found.
                    sSql = "SELECT DS_FILIAL " & _
                           "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                           "WHERE CD_FILIAL = " & txt_Filial.Text & " AND " & _
                           "CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsDetalhe, sSql)

                    sSql = ""

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus in the box until a valid code is entered or the
                        ' text is made non-numeric.
                        e.Cancel = True

                    Else

                        ' If several rows match, the first row's description is used.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    ' The recordset is closed before the reference is dropped, so the connection
                    ' is not left holding an open result.
                    rsDetalhe = Nothing

                End With

            Else

                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' ***************************************************************************************
            ' Atribui o nome deste formulário a variável Public, para que possa saber de onde partiu
            ' a chamada, e mostra a janela de pesquisa
            ' ***************************************************************************************
            frm_Nome = Name

            ' The bare form name in frm_Nome tells the branch search window which caller to
            ' answer.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub
    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus

        ' ************************************************************************************************
        ' Rotina que exibe a Mensagem na Barra de Status TIPS Todas as Mensagens estão
        ' no modulo de variáveis. Um disparador para ser usado em um evento chamado GOTFOCUS
        ' do controle no caso o TextBox
        ' ************************************************************************************************
        Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)

    End Sub

    ''' <summary>
    ''' Pairs with the GotFocus handler: SemFocus takes the same form, control and index 1 that
    ''' ComFocus was given.
    ''' </summary>
    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus

        Call SemFocus(Me, txt_Regiao, 1)

    End Sub

    Private Sub txt_Regiao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown

        Try

            ' ********************************************************************************
            ' Verifica se o usuário quer utilizar a pesquisa
            '*********************************************************************************
            If e.KeyCode = Cd_Campo_Pesq Then btn_Regiao_Click(sender, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The typed character's code goes through Numeros, and the code it returns replaces the key,
    ''' so Numeros decides what reaches the box.
    ''' </summary>
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the branch check, but the query filters on region code only, with no company
    ''' condition.
    ''' </summary>
    Private Sub txt_Regiao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating

        Try

            If txt_Regiao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Regiao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                Application.DoEvents()

                Dim rsDetalhe As New ADODB.Recordset
                Dim sSql As String

                With rsDetalhe

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_REGIAO, DS_REGIAO " & _
                           "FROM DBO.TBL_REGIAO " & _
                           "WHERE CD_REGIAO = " & txt_Regiao.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsDetalhe, sSql)

                    sSql = ""

                    ' For example, typing 7 when TBL_REGIAO has no row with CD_REGIAO = 7 gives
                    ' RecordCount 0, so the error icon appears and focus stays here.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Regiao.Text = .Fields("DS_REGIAO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    rsDetalhe = Nothing

                End With

            Else

                lbl_Regiao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Regiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click

        Try

            ' ***************************************************************************************
            ' Atribui o nome deste formulário a variável Public, para que possa saber de onde partiu
            ' a chamada, e mostra a janela de pesquisa
            ' ***************************************************************************************
            frm_Nome = Name & "_Regiao"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub ed_NFE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_NFE.GotFocus

        Call ComFocus(Me, ed_NFE, "Chave da NFe.", 1)

    End Sub

    Private Sub ed_NFE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_NFE.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub ed_NFE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_NFE.LostFocus

        Call SemFocus(Me, ed_NFE, 1)

    End Sub

    ''' <summary>
    ''' An empty key clears the error and does nothing else. A non-empty key must be exactly 44
    ''' characters before the search runs.
    ''' </summary>
    Private Sub ed_NFE_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_NFE.Validating

        Try

            If Trim(ed_NFE.Text) <> "" Then

                ' For example, 43 digits shows the error and exits. Validation is not cancelled,
                ' so focus can still leave, but Pesquisar is not called.
                If Len(ed_NFE.Text) <> 44 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "A Chave da NFe deve possuir 44 digitos", ErrorIconAlignment.MiddleLeft)
                    Exit Sub

                End If

                ' The error is cleared before Pesquisar runs, so a failure inside the search does
                ' not leave a stale length message.
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)

                Call Pesquisar()

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txtDtCarregamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDtCarregamento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Only non-empty text is checked. Format_Data gets both the box and its text, and a False
    ''' result keeps focus in the box.
    ''' </summary>
    Private Sub txtDtCarregamento_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDtCarregamento.Validating

        Try

            If Trim(txtDtCarregamento.Text) <> "" Then

                If Not Format_Data(txtDtCarregamento, txtDtCarregamento.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub


    Private Sub txtSituacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSituacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' F-key search here mirrors the region and branch fields but opens the status search through
    ''' btnSituacao_Click.
    ''' </summary>
    Private Sub txtSituacao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSituacao.KeyDown

        Try

            ' ********************************************************************************
            ' Verifica se o usuário quer utilizar a pesquisa
            '*********************************************************************************
            If e.KeyCode = Cd_Campo_Pesq Then btnSituacao_Click(sender, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btnSituacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSituacao.Click

        Try

            ' ***************************************************************************************
            ' Atribui o nome deste formulário a variável Public, para que possa saber de onde partiu
            ' a chamada, e mostra a janela de pesquisa
            ' ***************************************************************************************
            frm_Nome = Name & "_Status_Situacao_OS"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Ordem_Servico", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the region check, but it only accepts statuses flagged for load assembly.
    ''' </summary>
    Private Sub txtSituacao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSituacao.Validating

        Try

            If txtSituacao.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtSituacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conferente."
                Application.DoEvents()

                Dim rsDetalhe As New ADODB.Recordset
                Dim sSql As String

                With rsDetalhe

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A status that exists but has X_UTILIZA_MONTAGEM_CARGA other than 1 is
                    ' treated the same as an unknown code and rejected.
                    sSql = "SELECT CD_STATUS, DS_STATUS " & _
                           "FROM DBO.TBL_STATUS_ORDEM_SERVICO " & _
                           "WHERE CD_STATUS = " & txtSituacao.Text & _
                           " AND X_UTILIZA_MONTAGEM_CARGA = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsDetalhe, sSql)

                    sSql = ""

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' As with the other lookups, cancelling holds focus until the code matches
                        ' an allowed status or the text is no longer numeric.
                        e.Cancel = True

                    Else

                        lbl_Situacao.Text = .Fields("DS_STATUS").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    rsDetalhe = Nothing

                End With

            Else

                ' Clearing the label on non-numeric input keeps it from showing a description for
                ' a code that is no longer in the box.
                lbl_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtSituacao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

End Class
