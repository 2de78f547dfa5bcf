' Handles the lookup fields on the billing report form: route, Obra, service type, service city,
' service state, NCM and department. Most code fields share one cycle: GotFocus and LostFocus pass
' the control to ComFocus and SemFocus, KeyPress runs each typed character through a helper, and
' pressing the Cd_Campo_Pesq key runs the field's search button handler. Validating looks the
' typed code up through the shared CnBanco connection, writes the description into the matching
' label, and shows or clears the frm_Principal.ErrorProvider mark. Search buttons set the shared
' frm_Nome value before opening a search form with Centra_Pesquisa. frm_Principal.st_Status,
' frm_Nome and Codigo_Pesquisado are state shared with other forms.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed route code in TBL_ROTAS and shows its DS_ROTA in lbl_Rota. An unknown
    ''' code or any exception sets e.Cancel, so focus stays in txt_Rota until the code is corrected
    ''' or cleared.
    ''' </summary>
    Private Sub txt_Rota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Rota.Validating
        Dim rs As New ADODB.Recordset
        Try
            ' When the text equals txt_DescCampo, no lookup runs and the label and error mark are
            ' left as they are.
            If txt_Rota.Text = txt_DescCampo Then Exit Sub
            ' Non-numeric text, including an empty box, goes to the Else branch. That branch
            ' clears the label without cancelling, so the field can be left blank.
            If IsNumeric(txt_Rota.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
                ' Lets the status bar repaint the wait message before the query blocks the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()
                Dim sql As String = ""
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' zero test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The code goes into the statement as a bare numeric literal with no quotes.
                    ' This relies on the IsNumeric test above.
                    sql = "SELECT DS_ROTA FROM DBO.TBL_ROTAS WHERE CD_ROTA = " & txt_Rota.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = vbNullString
                    ' No matching row shows the error text beside the box, and Cancel keeps the
                    ' user in the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Rota.Text = .Fields("DS_ROTA").Value
                        ' An empty message removes any error mark left by an earlier failed
                        ' lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                ' Clearing the label here keeps a description from an earlier code from staying on
                ' screen after the code is erased.
                lbl_Rota.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' If the failure came after the recordset was opened, the recordset is closed here
            ' before the error is reported.
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' A failed query also keeps focus in the field, the same as an unknown code.
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Rota_Click(sender As Object, e As System.EventArgs) Handles btn_Rota.Click
        Try
            ' Mid takes the first 19 characters of the form name. If Me.Name is
            ' frm_Rel_Faturamento (exactly 19 characters), frm_Nome becomes
            ' frm_Rel_Faturamento_Rotas. A longer name is cut to 19 characters before the suffix
            ' is added.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Rotas"

            ' Opens the generic search form with frm_Rotas as its second argument. frm_Nome has to
            ' be set first, because it is the only value this handler changes before the call.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Rotas", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NCM_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NCM.GotFocus
        Call ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", 0)
    End Sub

    Private Sub txt_NCM_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NCM.KeyPress
        ' The typed character is replaced by whatever Letras returns for it, with False as the
        ' second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NCM_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NCM.LostFocus
        Call SemFocus(Me, txt_NCM, 1)
    End Sub

    Private Sub btn_NCM_Click(sender As Object, e As System.EventArgs) Handles btn_NCM.Click
        Try
            ' Unlike the other search buttons, no suffix is added, so frm_Nome is only the
            ' 19-character form-name prefix.
            frm_Nome = Mid(Me.Name, 1, 19)

            ' Uses the dedicated NCM search form and passes an empty string where the other
            ' buttons pass a form name.
            Call Centra_Pesquisa(frm_PesqMateriais_NCM, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.GotFocus
        Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.LostFocus
        Call SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' The key is converted to its character code, run through Numeros, and converted back. The
        ' returned code replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try

            ' Pressing the configured search key opens the same search as clicking btn_Obra. The
            ' KeyEventArgs is passed through as the EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Obra_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the route field, against TBL_OBRAS. Here the recordset is opened
    ''' directly in a retry loop instead of through Abrir_RecordSet, and the open can fail without
    ''' raising an exception out of the handler.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Dim rs As New ADODB.Recordset
        Try
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                System.Windows.Forms.Application.DoEvents()
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                    ' The loop ends on the first successful Open. After a failure, it repeats only
                    ' while Get_DeadLock returns True for the error message and statement, so
                    ' there is no fixed retry limit here.
                    Do
                        Try
                            .Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch ex As Exception
                            ' Get_DeadLock receives the method name, form name, and error text
                            ' with the SQL appended. Its False result stops retrying and leaves
                            ' the recordset closed.
                            If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbCrLf & "Comando: " & sql) = False Then Exit Do
                        End Try
                    Loop
                    ' Reaching this point with a closed recordset means every open attempt failed.
                    ' The label is emptied and focus is kept. The handler returns before the
                    ' error-provider call and before rs is set to Nothing.
                    If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        lbl_Obra.Text = ""
                        e.Cancel = True
                        Exit Sub
                    End If
                    sql = vbNullString
                    ' Only reached after a successful open. A client cursor with zero rows means
                    ' the Obra code does not exist.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As System.EventArgs) Handles btn_Obra.Click
        Try
            ' Builds a value such as frm_Rel_Faturamento_Obras from the 19-character prefix, as
            ' the route button does.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Obras"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Finds this form's own CD_FORMULARIO by matching DS_NOMEFORM to Me.Name, then opens
    ''' frm_Formularios as an MDI child. The code found is left in Codigo_Pesquisado.
    ''' </summary>
    Private Sub btn_Abrir_Programa_Click(sender As Object, e As EventArgs) Handles btn_Abrir_Programa.Click
        Try
            Dim Cd_Formulario As String
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            System.Windows.Forms.Application.DoEvents()
            ' The form name is placed inside single quotes in the filter. The value returned is
            ' treated as text and checked for being numeric on the next line.
            Cd_Formulario = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = '" & Me.Name & "'", "", "")
            ' A missing or non-numeric result becomes 0, so it falls through to the not-found
            ' message instead of raising an error.
            If Not IsNumeric(Cd_Formulario) Then Cd_Formulario = 0
            If Cd_Formulario > 0 Then
                ' ==========================================================================================================================
                ' ** Salva o Código do Formulário para Pesquisar ao Abrir o Cadastro.
                ' ==========================================================================================================================
                Codigo_Pesquisado = CLng(Cd_Formulario)
                ' frm_Nome and Codigo_Pesquisado are both set before CentraMDIFilho runs, so they
                ' are in place when frm_Formularios opens. The CHAMOU_CADASTRO marker differs from
                ' the search-button prefixes.
                frm_Nome = "CHAMOU_CADASTRO"
                ' Exit Sub after opening keeps the not-found message below from appearing when a
                ' form code was found.
                Call CentraMDIFilho(frm_Principal, frm_Formularios, 8)
                Exit Sub
            End If
            ' Only reached when the lookup gave 0 or a negative value.
            MsgBox("Programa não Encontrado!", vbExclamation, My.Application.Info.Title)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Atendimento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Atendimento.GotFocus
        Call ComFocus(Me, txt_Tipo_Atendimento, "Tipo de Atendimento.", 1)
    End Sub

    Private Sub txt_Tipo_Atendimento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Atendimento.LostFocus
        Call SemFocus(Me, txt_Tipo_Atendimento, 1)
    End Sub

    Private Sub txt_Tipo_Atendimento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Atendimento.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tipo_Atendimento_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Atendimento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Atendimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the service-type code against TBL_TIPO_ATENDIMENTO through Abrir_RecordSet. It fills
    ''' lbl_Tipo_Atendimento, or marks the field and keeps focus when no row matches or an exception
    ''' occurs.
    ''' </summary>
    Private Sub txt_Tipo_Atendimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Atendimento.Validating
        Dim rs As New ADODB.Recordset
        Try
            If txt_Tipo_Atendimento.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tipo_Atendimento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Atendimento."
                System.Windows.Forms.Application.DoEvents()
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only DS_TIPO_ATENDIMENTO is read back. The code itself stays in the text
                    ' box.
                    sql = "SELECT DS_TIPO_ATENDIMENTO FROM DBO.TBL_TIPO_ATENDIMENTO WHERE CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = vbNullString
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Tipo_Atendimento.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Tipo_Atendimento_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Atendimento.Click
        Try
            ' For the form name frm_Rel_Faturamento this yields
            ' frm_Rel_Faturamento_Tipo_Atendimento.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Tipo_Atendimento"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Atendimento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Prestacao_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade_Prestacao_Servico.GotFocus
        Call ComFocus(Me, txt_Cidade_Prestacao_Servico, "Código da Cidade Prestação do Serviço.", 1)
    End Sub

    Private Sub txt_Cidade_Prestacao_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade_Prestacao_Servico.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cidade_Prestacao_Servico_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Prestacao_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade_Prestacao_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cidade_Prestacao_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cidade_Prestacao_Servico.LostFocus
        Call SemFocus(Me, txt_Cidade_Prestacao_Servico, 1)
    End Sub

    ''' <summary>
    ''' Looks up the service city in the SEL_ENDERECO_CIDADES view. On a match,
    ''' lbl_Cidade_Prestacao_Servico shows the city and UF together.
    ''' </summary>
    Private Sub txt_Cidade_Prestacao_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Prestacao_Servico.Validating
        Dim rs As New ADODB.Recordset
        Try
            If txt_Cidade_Prestacao_Servico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade_Prestacao_Servico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                System.Windows.Forms.Application.DoEvents()
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Four columns are selected, but only DS_CIDADE and DS_UF are read below.
                    ' CD_CIDADE and X_ESTRANGEIRA go unused in this handler.
                    sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade_Prestacao_Servico.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = vbNullString
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Prestacao_Servico, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Joins the two fields with a slash. For example, DS_CIDADE Campinas and
                        ' DS_UF SP give Campinas/SP.
                        lbl_Cidade_Prestacao_Servico.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Prestacao_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_Cidade_Prestacao_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Prestacao_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Cidade_Prestacao_Servico_Click(sender As Object, e As System.EventArgs) Handles btn_Cidade_Prestacao_Servico.Click
        Try
            ' The suffix names the service-city field, for example
            ' frm_Rel_Faturamento_Cidade_Prestacao_Servico.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Cidade_Prestacao_Servico"

            ' Cities use their own search form, frm_PesqCidade, not the generic frm_PesqPadrao.
            Call Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_Prestacao_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_UF_Prestacao_Servico.GotFocus
        ' The box takes a numeric state code, not the two-letter abbreviation. The KeyPress and
        ' Validating handlers treat it as a number.
        Call ComFocus(Me, txt_UF_Prestacao_Servico, "Código do Estado / UF.", 1)
    End Sub

    Private Sub txt_UF_Prestacao_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_UF_Prestacao_Servico.LostFocus
        Call SemFocus(Me, txt_UF_Prestacao_Servico, 1)
    End Sub

    Private Sub txt_UF_Prestacao_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_UF_Prestacao_Servico.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_UF_Prestacao_Servico_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UF_Prestacao_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF_Prestacao_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the service state by numeric CD_ESTADO in TBL_ENDERECO_ESTADOS and shows its name
    ''' in lbl_UF_Prestacao_Servico.
    ''' </summary>
    Private Sub txt_UF_Prestacao_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF_Prestacao_Servico.Validating
        Dim rs As New ADODB.Recordset
        Try
            If txt_UF_Prestacao_Servico.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_UF_Prestacao_Servico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                System.Windows.Forms.Application.DoEvents()
                Dim sql As String
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    sql = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF_Prestacao_Servico.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)
                    sql = vbNullString
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Prestacao_Servico, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_UF is selected with the state name, but the label shows only
                        ' DS_ESTADO.
                        lbl_UF_Prestacao_Servico.Text = .Fields("DS_ESTADO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Prestacao_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs = Nothing
            Else
                lbl_UF_Prestacao_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF_Prestacao_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_UF_Prestacao_Servico_Click(sender As Object, e As System.EventArgs) Handles btn_UF_Prestacao_Servico.Click
        Try
            ' The suffix says Estados, not UF, for example
            ' frm_Rel_Faturamento_Estados_Prestacao_Servico.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Estados_Prestacao_Servico"

            ' States are searched through the three-column generic search form, with frm_Estados
            ' as the form argument.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Departamento.GotFocus
        ' Passes 0 as the last ComFocus argument, as the NCM field does, while the other code
        ' fields here pass 1.
        Call ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub

    Private Sub txt_Departamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Departamento.KeyDown
        Try

            ' The search key runs btn_Departamento_Click, which opens the department search the
            ' same way the button does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Departamento_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Departamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Departamento.KeyPress
        ' The department code uses the same Numeros filter as the other code fields. No Validating
        ' handler for this field appears in this class part.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Departamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Departamento.LostFocus
        Call SemFocus(Me, txt_Departamento, 1)
    End Sub

End Class
