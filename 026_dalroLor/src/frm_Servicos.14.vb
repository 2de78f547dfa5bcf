' Handles the lookup fields for the retained ISS, INSS and IRRF sections of frm_Servicos, each
' built from cost-centre and management-account code boxes, search buttons and description labels.
' A typed code is filtered key by key through Numeros. On Validating it is checked against the
' database for the current Codigo_Empresa: a match fills the label, and no match flags the box
' through frm_Principal.ErrorProvider and holds focus. Pressing the Cd_Campo_Pesq key, or clicking
' a button, writes the shared frm_Nome and then opens a search form through Centra_Pesquisa, so
' frm_Nome must be set before that call. All sections share CnBanco, Codigo_Empresa, and
' frm_Principal's status bar and ErrorProvider.
Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

#Region "Iss_Retido"

    ''' <summary>
    ''' Lets the search key act like the button: when the pressed key equals Cd_Campo_Pesq, the
    ''' click handler runs with the same sender and the KeyEventArgs, which it accepts because
    ''' KeyEventArgs derives from EventArgs.
    ''' </summary>
    Private Sub txt_Centro_Custo_Iss_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Iss_Retido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Iss_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            ' Every handler here reports failures the same way: the exception text, a new line,
            ' then the handler's name read by reflection at run time, with Me.Name passed as the
            ' form. Renaming a handler therefore changes the reported event name.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Iss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Iss_Retido.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup entirely and lets focus leave. The
            ' label and the error icon keep whatever they held before.
            If txt_Centro_Custo_Iss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The numeric check gates the query: only text that IsNumeric accepts is concatenated
            ' into the WHERE clause. Anything else, including an empty box, takes the Else branch
            ' and passes validation.
            If IsNumeric(txt_Centro_Custo_Iss_Retido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                ' DoEvents gives the status bar a chance to repaint before the synchronous query
                ' below blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' 3 is ADO's client-side cursor location. The whole result is fetched, so
                    ' RecordCount below gives the real row count rather than the -1 a forward-only
                    ' server cursor can report.
                    .CursorLocation = 3

                    ' Only active cost centres of the current company match, so a code that exists
                    ' with X_ATIVO other than 1 is treated as not found. Example: typing 12 with
                    ' Codigo_Empresa 3 gives WHERE CD_CENTRO_CUSTO = 12 AND CD_EMPRESA = 3 AND
                    ' X_ATIVO = 1.
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Iss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0&, Rst, Sql)
                    Sql = ""
                    ' Zero rows sets an error on the box through the shared ErrorProvider and sets
                    ' e.Cancel. That holds focus in the box until a matching code or a non-numeric
                    ' value is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description comes from the first row of the result. Passing an empty
                        ' message on a match clears any error left on this box by an earlier
                        ' failed lookup.
                        lbl_Centro_Custo_Iss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both the found and the not-found path before its
                    ' reference is dropped.
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text also clears the description label, so a description from an
                ' earlier valid code is not left beside an emptied box.
                lbl_Centro_Custo_Iss_Retido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Iss_Retido_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo_Iss_Retido.Click
        Try
            ' frm_Nome is written before Centra_Pesquisa is called, so it already holds this value
            ' when the search form opens. The Conta Gerencial button of this section writes the
            ' same form name plus "_Iss_Retido"; only the search form passed differs between the
            ' two.
            frm_Nome = Me.Name & "_Iss_Retido"
            ' The cost-centre search passes "frm_Centro_Custos" as the second argument, while the
            ' management-account buttons pass an empty string. Both pass False for the last two
            ' arguments.
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Iss_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Iss_Retido.GotFocus
        ' Entering and leaving the box are handed to ComFocus and SemFocus with this form and the
        ' box; on entry the string for this field is passed as well.
        ComFocus(Me, txt_Conta_Gerencial_Iss_Retido, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Iss_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Iss_Retido.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Iss_Retido, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Iss_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' Same shortcut as the cost-centre box: the search key runs this section's
                ' management-account button handler.
                btn_Conta_Gerencial_Iss_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Iss_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.KeyPress
        ' Each typed character is passed to Numeros as its integer code, and the returned code
        ' replaces e.KeyChar. Whatever Numeros returns is what reaches the box, and every code box
        ' here with a KeyPress handler uses this same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Iss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Iss_Retido.Validating
        Try

            ' Same short-circuit as the cost-centre box: text equal to txt_DescCampo ends
            ' validation without a query.
            If txt_Conta_Gerencial_Iss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Gerencial_Iss_Retido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Unlike the cost-centre query this one has no X_ATIVO condition, so any
                    ' management account of the current company matches by code. Example: code 410
                    ' with company 3 gives WHERE CD_CONTA_GERENCIAL = 410 AND CD_EMPRESA = 3.
                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Iss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0&, Rst, Sql)
                    Sql = ""
                    ' As with the cost centre, no match cancels validation and keeps focus, while
                    ' a match writes DS_CONTA_GERENCIAL into the label and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial_Iss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' A blank or non-numeric account code empties the label and the error without
                ' touching the database, and validation succeeds.
                lbl_Conta_Gerencial_Iss_Retido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Iss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Iss_Retido_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Iss_Retido.Click
        Try
            ' Same "_Iss_Retido" suffix as the cost-centre button, but the management-account plan
            ' search form is opened with an empty second argument.
            frm_Nome = Me.Name & "_Iss_Retido"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Inss_Retido"

    '----------------------------------------------------------
    'CENTRO DE CUSTO-------------------------------------------
    '----------------------------------------------------------
    Private Sub txt_Centro_Custo_Inss_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Inss_Retido.GotFocus
        ' The INSS section repeats the ISS handlers against other controls, so a change to one
        ' section's lookup is not picked up by the other two.
        ComFocus(Me, txt_Centro_Custo_Inss_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Inss_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Inss_Retido.LostFocus
        ' Leaving the box goes through SemFocus with the same last argument as the other boxes,
        ' even though entry passes a different value to ComFocus.
        SemFocus(Me, txt_Centro_Custo_Inss_Retido, 1)
    End Sub

    Private Sub txt_Centro_Custo_Inss_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Inss_Retido.KeyPress
        ' Same Numeros character filter as the ISS account box; here it is also applied to the
        ' cost-centre code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Inss_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Inss_Retido.KeyDown
        Try

            ' The search key opens the INSS cost-centre search through its button handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Centro_Custo_Inss_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Inss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Inss_Retido.Validating
        Try
            If txt_Centro_Custo_Inss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Same rule as the ISS lookups: only numeric text reaches the query, and other text
            ' clears the label and passes.
            If IsNumeric(txt_Centro_Custo_Inss_Retido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Same view and conditions as the ISS cost-centre lookup: active rows of the
                    ' current company only.
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Inss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0&, Rst, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A missing cost centre keeps focus here until the code is corrected or
                        ' cleared.
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo_Inss_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' The recordset reference is dropped after it has been closed inside the With
                ' block.
                Rst = Nothing
            Else
                lbl_Centro_Custo_Inss_Retido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Inss_Retido_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo_Inss_Retido.Click
        Try
            ' The "_Inss_Retido" suffix is written before the search opens; both INSS buttons
            ' write this same value.
            frm_Nome = Me.Name & "_Inss_Retido"
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Inss_Retido.GotFocus
        ' The management-account boxes of every section pass 1 as the last ComFocus argument,
        ' matching SemFocus.
        ComFocus(Me, txt_Conta_Gerencial_Inss_Retido, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Inss_Retido.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Inss_Retido, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the INSS management-account search through its button
                ' handler.
                btn_Conta_Gerencial_Inss_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.Validating
        Try

            ' Text equal to txt_DescCampo skips this lookup too, leaving the label as it was.
            If txt_Conta_Gerencial_Inss_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' No active-row condition here, the same as the ISS account lookup; any
                    ' account of the current company matches.
                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0&, Rst, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation on an unknown account keeps the user in this box.
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial_Inss_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Conta_Gerencial_Inss_Retido.Text = ""
                ' Clearing the error on non-numeric text means an empty box never keeps an old
                ' "Nenhum Registro" icon.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Inss_Retido_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Inss_Retido.Click
        Try
            ' Same INSS suffix as the cost-centre button; only the plan-of-accounts search form
            ' differs.
            frm_Nome = Me.Name & "_Inss_Retido"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Irrf_Retido"

    '----------------------------------------------------------
    'CENTRO DE CUSTO-------------------------------------------
    '----------------------------------------------------------
    Private Sub txt_Centro_Custo_Irrf_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Irrf_Retido.GotFocus
        ' The IRRF section follows the same pattern again, with its own controls and the
        ' "_Irrf_Retido" suffix.
        ComFocus(Me, txt_Centro_Custo_Irrf_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Irrf_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Irrf_Retido.LostFocus
        SemFocus(Me, txt_Centro_Custo_Irrf_Retido, 1)
    End Sub

    Private Sub txt_Centro_Custo_Irrf_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Irrf_Retido.KeyPress
        ' The IRRF cost-centre code uses the same Numeros filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Irrf_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Irrf_Retido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the IRRF cost-centre search through its button handler.
                btn_Centro_Custo_Irrf_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Irrf_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Irrf_Retido.Validating
        Try
            If txt_Centro_Custo_Irrf_Retido.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is concatenated into the query below; anything else clears the
            ' IRRF cost-centre description.
            If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Example: code 7 with company 1 gives WHERE CD_CENTRO_CUSTO = 7 AND
                    ' CD_EMPRESA = 1 AND X_ATIVO = 1, so an inactive centre 7 is not found.
                    Sql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Irrf_Retido.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0&, Rst, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' No row flags the box and keeps focus, as in the other two sections.
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo_Irrf_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Centro_Custo_Irrf_Retido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Irrf_Retido_Click(sender As Object, e As System.EventArgs) Handles btn_Centro_Custo_Irrf_Retido.Click
        Try
            ' frm_Nome carries the "_Irrf_Retido" suffix before the cost-centre search opens, the
            ' same ordering as the other sections.
            frm_Nome = Me.Name & "_Irrf_Retido"
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Irrf_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.GotFocus
        ' Entry and exit of the IRRF account box use the same ComFocus and SemFocus pair and hint
        ' text as the other account boxes.
        ComFocus(Me, txt_Conta_Gerencial_Irrf_Retido, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Irrf_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.LostFocus
        SemFocus(Me, txt_Conta_Gerencial_Irrf_Retido, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Irrf_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key calls the IRRF management-account button handler with this key
                ' event.
                btn_Conta_Gerencial_Irrf_Retido_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Irrf_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.KeyPress
        ' Typed characters in the IRRF account box go through the same Numeros mapping before they
        ' reach the text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
