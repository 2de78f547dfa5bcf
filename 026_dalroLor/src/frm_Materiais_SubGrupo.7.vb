' Wires the code boxes for the Pis, Cofins, Iss and Inss cost centers and management accounts, and
' each box follows the same path. GotFocus and LostFocus hand the box to ComFocus and SemFocus,
' KeyPress routes each character through Numeros, and the search key caught in KeyDown runs the
' box's button handler. The button writes a suffix into the shared frm_Nome and opens a search
' form through Centra_Pesquisa. On Validating, a numeric code is looked up through Abrir_RecordSet
' on the shared CnBanco connection, limited to Codigo_Empresa, and the found description fills the
' paired label. An unknown code raises a message on frm_Principal's ErrorProvider and cancels
' validation so focus stays in the box, and any exception goes to Trata_Erros with the handler's
' name.
Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed management account and shows its description beside the box. Setting
    ''' e.Cancel on a miss is what holds the user in the field until the code exists for the current
    ''' company.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Pis_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Pis_Retido.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, so the label and the error
            ' icon keep whatever state they already had.
            If txt_Conta_Gerencial_Pis_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric gates the query. Empty or non-numeric text takes the Else branch, which
            ' clears the label and the error without cancelling, so a blank field is accepted.
            If IsNumeric(txt_Conta_Gerencial_Pis_Retido.Text) Then

                ' The status text is set and DoEvents pumps pending messages so the status bar can
                ' repaint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count. With a
                    ' server-side forward-only cursor ADO returns -1, and the zero test below
                    ' would never see a miss.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed code is concatenated as a bare number. For example, text 120 with
                    ' Codigo_Empresa 3 gives "... WHERE CD_CONTA_GERENCIAL = 120 AND CD_EMPRESA =
                    ' 3", so a code that belongs only to another company is reported as not found.
                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Pis_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        ' A zero count flags the box through Provider_Erro and cancels validation.
                        ' A match copies the description and clears the message by passing an
                        ' empty string for the same control.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Assigning the field's Value to Text converts it to String. A null
                            ' description would fail that conversion and fall into the outer
                            ' Catch, which leaves e.Cancel unset.
                            lbl_Conta_Gerencial_Pis_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        ' The Finally closes the recordset only when its State is open, so the
                        ' close runs after both the miss and the match branches.
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                lbl_Conta_Gerencial_Pis_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Pis_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' An exception is reported with the handler name appended. e.Cancel stays False in
            ' this path, so focus can still leave the box after an error.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the management-account search for the Pis box. frm_Nome is written before the search
    ''' opens because its suffix is the only value here that marks which tax started the search.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Pis_Retido_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Pis_Retido.Click
        Try
            ' For example, if Me.Name is frm_Materiais_SubGrupo, frm_Nome becomes
            ' frm_Materiais_SubGrupo_Pis_Retido.
            frm_Nome = Me.Name & "_Pis_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Cofins_Retido.GotFocus
        ' Cost-center boxes pass 0 as the last ComFocus argument and management-account boxes pass
        ' 1, while SemFocus gets 1 for both kinds.
        Call ComFocus(Me, txt_Centro_Custo_Cofins_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Cofins_Retido.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Cofins_Retido, 1)
    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Cofins_Retido.KeyPress
        ' The character is looked up in Numeros by its code (typing '7' sends 55), and the
        ' character code that comes back replaces the keystroke, so Numeros decides what reaches
        ' the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Cofins_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Cofins_Retido.KeyDown
        Try
            ' When the pressed key equals Cd_Campo_Pesq, the button handler runs directly.
            ' KeyEventArgs can be passed where EventArgs is expected because it derives from it.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Cofins_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same lookup pattern as the account boxes but reads DS_CENTRO_CUSTO from
    ''' SEL_CUSTOS_CENTRO_CUSTOS for the Cofins cost center.
    ''' </summary>
    Private Sub txt_Centro_Custo_Cofins_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Cofins_Retido.Validating
        Try
            If txt_Centro_Custo_Cofins_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo_Cofins_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The X_ATIVO = 1 filter means a cost center that exists but is not active is
                    ' treated the same as an unknown code, and it blocks leaving the box.
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Cofins_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The label shows the description only after a match, and the Else
                            ' branch below blanks it for non-numeric input.
                            lbl_Centro_Custo_Cofins_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                lbl_Centro_Custo_Cofins_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Cofins_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Cofins_Retido.Click
        Try
            ' The Cofins cost-center and account buttons both write _Cofins_Retido. They differ
            ' only in the search form given to Centra_Pesquisa, and only the cost-center search
            ' also receives "frm_Centro_Custos".
            frm_Nome = Me.Name & "_Cofins_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Conta_Gerencial_Cofins_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.GotFocus
        ' The hint text and the trailing 1 mark this box as an account box for ComFocus, unlike
        ' the cost-center boxes, which pass 0.
        Call ComFocus(Me, txt_Conta_Gerencial_Cofins_Retido, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial_Cofins_Retido, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' A search started from the keyboard goes through the same click handler, so
                ' frm_Nome is set exactly as it is for a mouse click.
                btn_Conta_Gerencial_Cofins_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Cofins_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Repeats the Pis account check with the Cofins controls. A change to the lookup rules has to
    ''' be repeated in each of these handlers to keep the boxes consistent.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Cofins_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Cofins_Retido.Validating
        Try
            If txt_Conta_Gerencial_Cofins_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Gerencial_Cofins_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Cofins_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling here keeps focus in the Cofins account box. To move on,
                            ' the user must enter an existing code, make the text non-numeric or
                            ' blank, or make it equal txt_DescCampo.
                            e.Cancel = True
                        Else
                            lbl_Conta_Gerencial_Cofins_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                ' Clearing the label on non-numeric input stops the description from an earlier
                ' valid code from staying on screen next to a blank or invalid box.
                lbl_Conta_Gerencial_Cofins_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Cofins_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Cofins_Retido_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Cofins_Retido.Click
        Try
            ' Writes the same suffix as the Cofins cost-center button. The search form passed, not
            ' frm_Nome, is what separates the two.
            frm_Nome = Me.Name & "_Cofins_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Centro_Custo_Iss_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Iss_Retido.GotFocus
        ' Gives the same hint text as the Cofins cost-center box. Only the control passed differs.
        Call ComFocus(Me, txt_Centro_Custo_Iss_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Iss_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Iss_Retido.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Iss_Retido, 1)
    End Sub
    Private Sub txt_Centro_Custo_Iss_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Iss_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Iss_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Iss_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Iss_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the Iss cost center. Only active centers of the current company pass, and an
    ''' unknown or inactive code keeps focus here.
    ''' </summary>
    Private Sub txt_Centro_Custo_Iss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Iss_Retido.Validating
        Try
            If txt_Centro_Custo_Iss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For example, text 45 with Codigo_Empresa 3 ends the query with
                    ' "CD_CENTRO_CUSTO = 45 AND CD_EMPRESA = 3 AND X_ATIVO = 1".
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Iss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Centro_Custo_Iss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        ' The recordset is closed before the reference is dropped below, and each
                        ' validation creates a fresh Recordset bound to CnBanco.
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                lbl_Centro_Custo_Iss_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Iss_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Iss_Retido.Click
        Try
            ' Both Iss buttons write _Iss_Retido, and the search form passed tells the cost-center
            ' search apart from the account search.
            frm_Nome = Me.Name & "_Iss_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Conta_Gerencial_Iss_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Iss_Retido.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial_Iss_Retido, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Iss_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Iss_Retido.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial_Iss_Retido, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Iss_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The Iss account box reuses its own button handler, so keyboard and mouse
                ' searches set frm_Nome to the same _Iss_Retido value.
                btn_Conta_Gerencial_Iss_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Iss_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Gerencial_Iss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.Validating
        Try
            ' An Iss account equal to txt_DescCampo bypasses the lookup, so neither the error nor
            ' the label is touched.
            If txt_Conta_Gerencial_Iss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            ' A missing Iss account cancels validation. The status text set before
                            ' the query is not changed on this path.
                            e.Cancel = True
                        Else
                            lbl_Conta_Gerencial_Iss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                lbl_Conta_Gerencial_Iss_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Iss_Retido_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial_Iss_Retido.Click
        Try
            ' Writes the same frm_Nome value as the Iss cost-center button. Only
            ' frm_PesqContabil_Plano_Contas_Gerencial with an empty second argument marks this one
            ' as the account search.
            frm_Nome = Me.Name & "_Iss_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Centro_Custo_Inss_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Inss_Retido.GotFocus
        ' Inss uses the same cost-center hint and the 0 flag as the other cost-center boxes.
        Call ComFocus(Me, txt_Centro_Custo_Inss_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Inss_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Inss_Retido.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Inss_Retido, 1)
    End Sub
    Private Sub txt_Centro_Custo_Inss_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Inss_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Inss_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Inss_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key on the Inss box calls btn_Centro_Custo_Inss_Retido_Click with the
                ' KeyEventArgs.
                btn_Centro_Custo_Inss_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the Inss cost center against active centers of the current company, with the same
    ''' cancel-on-miss rule as the other cost-center boxes.
    ''' </summary>
    Private Sub txt_Centro_Custo_Inss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Inss_Retido.Validating
        Try
            If txt_Centro_Custo_Inss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()
                Dim Rec As New ADODB.Recordset
                Dim Sql As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Inss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec, Sql)
                    Sql = String.Empty

                    Try
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling on a miss keeps the Inss box focused until a valid,
                            ' active code is entered or the text stops being numeric.
                            e.Cancel = True
                        Else
                            lbl_Centro_Custo_Inss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Finally
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End Try
                End With

                Rec = Nothing

            Else
                ' A non-numeric or empty Inss code blanks the label and clears any earlier error
                ' icon, and the field is accepted.
                lbl_Centro_Custo_Inss_Retido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Errors reach Trata_Erros with this handler's name, and the box is not held because
            ' e.Cancel stays False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
