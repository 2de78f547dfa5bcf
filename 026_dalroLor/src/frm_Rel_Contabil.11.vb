' Event handlers for the frm_Rel_Contabil report form: they check the codes typed into its lookup
' fields against the database, show the matching description in a label, and open search forms.
' Most fields share one pattern. GotFocus and LostFocus call ComFocus and SemFocus. KeyPress sends
' each key through Numeros. Pressing the Cd_Campo_Pesq key calls the field's button Click, which
' stores the form name in the shared frm_Nome and then calls Centra_Pesquisa. Validating runs a
' query through Abrir_RecordSet on the shared CnBanco connection, filtered by Codigo_Empresa.
' Every failure is caught and passed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

#Region "Variavies Módulo"
#End Region

#Region "Funções"

    ''' <summary>
    ''' Looks up txt_Conta_Contabil in TBL_CONTABIL_PLANO_CONTAS for the current company. On a match
    ''' it fills lbl_Conta_Contabil. If no row is found it sets e.Cancel, so focus cannot leave the
    ''' box until the code is corrected or cleared.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            ' Trim makes a box holding only spaces count as blank, so it clears the label without
            ' running a query.
            If Trim(txt_Conta_Contabil.Text) = "" Then
                lbl_Conta_Contabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' When the text equals the value held in txt_DescCampo, validation stops here: no
                ' query runs and neither the label nor the error indicator changes.
                If txt_Conta_Contabil.Text = txt_DescCampo Then
                    Exit Sub
                Else
                    ' Text that IsNumeric rejects falls to the Else branch, which clears the label
                    ' and does not cancel, so focus can still leave with that text in place.
                    If IsNumeric(txt_Conta_Contabil.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                        ' DoEvents lets the status bar repaint with the "Aguarde" message before
                        ' the query blocks the UI thread.
                        Call Application.DoEvents()

                        Dim rst_Funcoes As New ADODB.Recordset, strSQL As String
                        With rst_Funcoes
                            .ActiveConnection = CnBanco
                            ' A client-side cursor is what makes RecordCount below return the real
                            ' row count; with a server-side forward-only cursor ADO reports -1,
                            ' and the zero test would never match.
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        ' The typed code is concatenated straight into the WHERE clause, so only
                        ' text that passed IsNumeric reaches this point; Codigo_Empresa limits the
                        ' match to the current company.
                        strSQL = "SELECT " & _
                                "DS_CONTA " & _
                                "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                "WHERE CD_CONTA = " & txt_Conta_Contabil.Text & _
                                     " AND CD_EMPRESA = " & Codigo_Empresa

                        ' Abrir_RecordSet receives the current method name and the form name along
                        ' with the recordset and SQL, the same arguments every lookup on this form
                        ' passes.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Funcoes, strSQL)

                        strSQL = String.Empty

                        With rst_Funcoes
                            ' Zero rows means the code does not exist for this company.
                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                                ' Cancelling the Validating event keeps focus in the box, with the
                                ' error message from the previous call shown beside it.
                                e.Cancel = True
                            Else
                                ' Only the first row is read. A NULL DS_CONTA cannot convert to
                                ' the label's String text, so the exception lands in the Catch
                                ' below.
                                lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            ' The recordset is closed on both branches before the reference is
                            ' dropped.
                            .Close()
                        End With
                        rst_Funcoes = Nothing
                    Else
                        lbl_Conta_Contabil.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            ' The reported message adds the handler's name, taken through reflection, so the log
            ' shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set before the search form opens, and the search form sees it through that
    ''' shared variable.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil.Click
        Try
            ' "frm_Rel_Contabil" is exactly 16 characters, so Mid(Me.Name, 1, 16) returns the
            ' whole name unchanged.
            frm_Nome = Mid(Me.Name, 1, 16)
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ' Passes the hint text for ed_Filial to ComFocus; LostFocus below passes the same trailing
        ' 1 to SemFocus.
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' The key's character code goes to Numeros, and its result, turned back into a Char,
        ' replaces the typed key. For example, typing "7" sends 55, and whatever code Numeros
        ' returns becomes the character that reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the branch search exactly as clicking
            ' btn_Filial does, passing this event's sender and args along.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as txt_Conta_Contabil_Validating, but against TBL_EMPRESAS_FILIAIS. It fills
    ''' lbl_Filial with DS_FILIAL and cancels when no branch of the current company matches.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If Trim(ed_Filial.Text) = "" Then
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                If ed_Filial.Text = txt_DescCampo Then
                    Exit Sub
                Else
                    If IsNumeric(ed_Filial.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                        Call Application.DoEvents()

                        Dim rst_Funcoes As New ADODB.Recordset, strSQL As String
                        With rst_Funcoes
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        strSQL = "SELECT " & _
                                    "DS_FILIAL " & _
                                    "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                                    "WHERE CD_FILIAL = " & ed_Filial.Text & _
                                " AND CD_EMPRESA = " & Codigo_Empresa

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Funcoes, strSQL)

                        strSQL = String.Empty

                        With rst_Funcoes
                            ' An unknown branch code keeps focus in ed_Filial through e.Cancel.
                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else
                                ' A NULL DS_FILIAL would fail to convert here and be sent to
                                ' Trata_Erros instead of filling the label.
                                lbl_Filial.Text = .Fields("DS_FILIAL").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            .Close()
                        End With
                        rst_Funcoes = Nothing
                    Else
                        lbl_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Passes "frm_Filial" as the second argument to Centra_Pesquisa, unlike the Conta
            ' Contábil button, which passes an empty one.
            frm_Nome = Mid(Me.Name, 1, 16)
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the table names to pass to Informacao_Tabelas from the report selected in
    ''' cmb_Relatorio. Names inside one argument are joined by a newline and a tab. Any other combo
    ''' text matches no Case, and the click does nothing.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The match is on the combo's visible text, so these literals must stay identical to
            ' the combo items, accents included.
            Select Case cmb_Relatorio.Text
                Case "Custos"
                    Call Informacao_Tabelas(Me, "TMP_CUSTOS", _
                    "SRE_CUSTOS_NOTAS_FATURAMENTO" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_COMPRAS_TITULOS_APAGAR" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_TITULOS_ARECEBER" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_TRANSFERENCIAS" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_COMPRAS_NOTAFISCAL_ENTRADA" & vbNewLine & _
                    vbTab & "SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB")
                Case "Balancete"
                    ' For Balancete, two TMP_ names share the first argument and a single name
                    ' goes in the second.
                    Call Informacao_Tabelas(Me, "TMP_BALANCETE" & vbNewLine & vbTab & "TMP_BALANCETE_SALDO_ANTERIOR", "SRE_BALANCETE")
                Case "Lançamentos Contábeis"
                    ' For Lançamentos Contábeis, one TMP_ name goes in the first argument and two
                    ' names, joined the same way, in the second.
                    Call Informacao_Tabelas(Me, "TMP_CONTABIL_LANCAMENTOS_CTB", "SRE_CONTABIL_LANCAMENTOS_CTB" & vbNewLine & vbTab & "SRE_TMP_CONTABIL_LANCAMENTOS_CTB")
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
        ' This field passes 0 as the last argument to ComFocus, while its LostFocus and the other
        ' fields pass 1.
        Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custo.", 0)
    End Sub

    Private Sub txt_Centro_Custo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
        Call SemFocus(Me, txt_Centro_Custo, 1)
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' There is no blank check here. Empty text fails IsNumeric, so it clears lbl_Centro_Custo and
    ''' returns without cancelling, the same result as any non-numeric text.
    ''' </summary>
    Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' As in the other fields, text equal to txt_DescCampo ends validation with no lookup.
            If txt_Centro_Custo.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Centro_Custo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                    Call Application.DoEvents()

                    Dim rst_Funcoes As New ADODB.Recordset, strSQL As String
                    With rst_Funcoes
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' This query reads SEL_CUSTOS_CENTRO_CUSTOS and adds X_ATIVO = 1, so an
                    ' existing but inactive cost center counts as not found and cancels
                    ' validation.
                    strSQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Funcoes, strSQL)

                    strSQL = String.Empty

                    With rst_Funcoes
                        ' With the client cursor, RecordCount is exact, so zero means no active
                        ' cost center with this code for the company.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rst_Funcoes = Nothing
                Else
                    ' Non-numeric text, blank included, clears the description so the label never
                    ' shows a stale value.
                    lbl_Centro_Custo.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 16)
            ' Passes "frm_Centro_Custos" as the second argument when opening
            ' frm_PesqCentro_Custos.
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Forwards to the cost center button, so the shortcut key and the click follow the
                ' same path.
                btn_Centro_Custo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Gerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks txt_Conta_Gerencial against TBL_CONTABIL_PLANO_CONTAS_GERENCIAL for the current
    ''' company and fills lbl_Conta_Gerencial. Like the cost center field it has no blank branch, so
    ''' empty text only clears the label.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If txt_Conta_Gerencial.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' Only numeric text is put into the SQL below; anything else clears the label
                ' without a query.
                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                    Call Application.DoEvents()

                    Dim rst_Funcoes As New ADODB.Recordset, strSQL As String
                    With rst_Funcoes
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' Unlike the cost center query, this one has no X_ATIVO filter, so any account
                    ' row for the company is accepted.
                    strSQL = "SELECT " & _
                    "DS_CONTA_GERENCIAL " & _
                    "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                    "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & _
                    " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Funcoes, strSQL)

                    strSQL = String.Empty

                    With rst_Funcoes
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The description comes from the first row only; a NULL value goes to
                            ' the Catch.
                            lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rst_Funcoes = Nothing
                Else
                    lbl_Conta_Gerencial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 16)
            ' Opens the managerial account search with an empty second argument, as the Conta
            ' Contábil button does.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates txt_FrPagto. The query depends on the validarFiliaisCarteiraPagamento flag, and
    ''' the recordset must return a DS_FORMA_PAGAMENTO column either way, because that column is
    ''' read after the query.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' This blank test has no Trim, so text of only spaces skips it, fails IsNumeric and
            ' ends in the same clearing branch.
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            Else
                If txt_FrPagto.Text = txt_DescCampo Then
                    Exit Sub
                Else
                    If IsNumeric(txt_FrPagto.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                        Call Application.DoEvents()

                        Dim rst_Funcoes As New ADODB.Recordset
                        rst_Funcoes.ActiveConnection = CnBanco
                        rst_Funcoes.CursorLocation = CursorLocationEnum.adUseClient

                        Dim strSQL As String
                        ' When the flag is set, the SQL text comes from
                        ' ValidarFiliaisFormaPagamento rather than the inline query.
                        If validarFiliaisCarteiraPagamento Then
                            ' CInt runs only after IsNumeric has passed, but numeric text beyond
                            ' the Integer range, such as "99999999999", raises an overflow that
                            ' the Catch receives.
                            strSQL = CStr(ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False))
                        Else
                            ' Without the flag, the query ignores Codigo_Empresa and matches any
                            ' active payment form with this code.
                            strSQL = "SELECT DS_FORMA_PAGAMENTO " & _
                                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                    "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                        End If

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Funcoes, strSQL)

                        strSQL = String.Empty

                        ' Whichever query ran, zero rows cancels validation and keeps focus in
                        ' txt_FrPagto.
                        If rst_Funcoes.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Copies the description of the first returned row into lbl_FrPagto.
                            lbl_FrPagto.Text = rst_Funcoes.Fields("DS_FORMA_PAGAMENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        rst_Funcoes.Close()
                        rst_Funcoes = Nothing
                    Else
                        lbl_FrPagto.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' Appending "_FrPagto" gives frm_Nome the value "frm_Rel_Contabil_FrPagto", which is
            ' what distinguishes this request from the other searches the form opens, since all of
            ' them share frm_PesqPadrao-style plumbing through Centra_Pesquisa.
            frm_Nome = Mid(Me.Name, 1, 16) & "_FrPagto"
            ' Opens the generic frm_PesqPadrao and passes "frm_Forma_Pagamento" as the second
            ' argument.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Like the other code fields, txt_Carteira passes its hint and a trailing 1 to ComFocus,
        ' and SemFocus clears it on LostFocus.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Sends each key through Numeros, the same filter the other code boxes use.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The Cd_Campo_Pesq key forwards to btn_Carteira_Click with this event's sender
                ' and args, as the other fields do with their buttons.
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
