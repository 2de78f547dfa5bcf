Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the typed current-account code into its description. The focus change is cancelled
    ''' when no active account matches. The query depends on the user. With no user code it limits
    ''' the search to the current branch and company. With Usa_Controle_Conta_Corrente = 0 it also
    ''' accepts accounts flagged to show in all branches. Otherwise it joins the group access table
    ''' when Cod_Grupo_Usuario is numeric, or the per-user access table if not.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            '
            If txt_Conta_Corrente.Text = txt_DescCampo Then
                '
                Exit Sub
                '
            End If
            '
            If IsNumeric(txt_Conta_Corrente.Text) Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                ' DoEvents lets the status bar paint the waiting message before the blocking query
                ' runs.
                Application.DoEvents()
                '
                Dim dbComando As String
                Dim tabela As New ADODB.Recordset
                With tabela
                    '
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount give the real row count tested below,
                    ' whereas some server-side cursors report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    If Codigo_Usuario = Nothing Then
                        '
                        dbComando = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        '
                    Else
                        '
                        If Usa_Controle_Conta_Corrente = 0 Then
                            '
                            dbComando = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                            '
                        Else
                            '
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                '
                                dbComando = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                                '
                            Else
                                '
                                dbComando = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                                '
                            End If
                            '
                        End If
                    End If
                    '
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tabela, dbComando)
                    dbComando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box. For example, typing 999
                        ' with no matching active account leaves the cursor here with the error
                        ' icon shown.
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Conta_Corrente.Text = .Fields.Item("DS_CONTA_CORRENTE").Value
                        ' An empty message clears any icon left by an earlier failed lookup of
                        ' this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    ' The recordset is closed and released on the success path and the not-found
                    ' path; an exception skips both.
                    tabela = Nothing
                    '
                End With
                '
            ElseIf txt_Conta_Corrente.Text <> "" Then
                '
                frm_Nome = Me.Name
                ' Non-numeric text, such as part of a name, goes to the account search form
                ' instead of a query.
                Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, NameOf(frm_Financeiro_Conta_Corrente), False, False)
                '
                If Not IsNumeric(txt_Conta_Corrente.Text) Then
                    '
                    txt_Conta_Corrente.Text = ""
                    ' If the field is still not numeric after the search, the text, the label and
                    ' the error are all reset so no stale entry remains.
                    lbl_Conta_Corrente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    '
                End If
                '
            Else
                '
                lbl_Conta_Corrente.Text = ""
                ' An empty field is allowed: the label and the icon are cleared and validation
                ' passes.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Failures are reported through Trata_Erros with the handler name. e.Cancel keeps
            ' whatever value it last had, so focus may still leave the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            '
            frm_Nome = Me.Name
            ' Opens the same search that the validator uses for non-numeric text, on demand.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, NameOf(frm_Financeiro_Conta_Corrente), False, False)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_DtVencimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.GotFocus
        ' ComFocus receives the hint text for this field. Its last argument is 0 here, while the
        ' account fields pass 1.
        Call ComFocus(Me, txt_DtVencimento, "Data de Vencimento.", 0)
    End Sub
    '
    Private Sub txt_DtVencimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtVencimento.LostFocus
        Call SemFocus(Me, txt_DtVencimento, 1)
    End Sub
    '
    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        ' Each keystroke is replaced with the character whose code Numeros returns for the typed
        ' code, so this helper decides which keys reach the date box.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub
    '
    Private Sub txt_DtVencimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtVencimento.Validating
        '
        Try
            '
            If Trim(txt_DtVencimento.Text) <> "" Then
                ' Format_Data gets the box and its text. A False result cancels, so the user must
                ' fix the date before leaving.
                If Not Format_Data(txt_DtVencimento, txt_DtVencimento.Text) Then
                    e.Cancel = True
                Else
                    ' Competence follows the due date as month/year: a due date on day 15 of month
                    ' 3 gives "03/" followed by the four-digit year. CDate parses using the
                    ' current culture.
                    txt_DtCompetencia.Text = Format(CDate(txt_DtVencimento.Text), "MM/yyyy")
                End If
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub
    '
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' Opens the branch search, then loads that branch's payroll import configuration into the
        ' form. Default accounts, history, cost centre, management account and configuration are
        ' each copied to their code box and label.
        Try
            '
            frm_Nome = Me.Name
            ' The branch text from before the search is kept in txt_DescCampo. It is cleared below
            ' only when the branch ends up numeric.
            txt_DescCampo = ed_Filial.Text
            Centra_Pesquisa(frm_PesqFilial, NameOf(frm_Filial), False, False)
            '
            If IsNumeric(ed_Filial.Text) Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Buscando Configuração Importação Folha."
                ' Repaints the status text before the query, as in the other lookups.
                Application.DoEvents()
                '
                Dim dbComando As String
                Dim tabela As New ADODB.Recordset
                With tabela
                    '
                    .ActiveConnection = CnBanco
                    ' A client cursor is needed so that the RecordCount test below is reliable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    dbComando = "SELECT * FROM DBO.SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO WHERE CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text
                    '
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tabela, dbComando)
                    dbComando = String.Empty
                    '
                    If .RecordCount > 0 Then
                        '
                        If Not IsDBNull(.Fields.Item("CD_CONTA_CREDITO").Value) Then
                            ' Each optional default is copied only when it is not NULL. A missing
                            ' value leaves whatever the box already held instead of blanking it.
                            txt_Conta_Credito.Text = .Fields.Item("CD_CONTA_CREDITO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("DS_CONTA_CREDITO").Value) Then
                            lbl_Conta_Credito.Text = .Fields.Item("DS_CONTA_CREDITO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("CD_CONTA_DEBITO").Value) Then
                            txt_Conta_Debito.Text = .Fields.Item("CD_CONTA_DEBITO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("DS_CONTA_DEBITO").Value) Then
                            lbl_Conta_Debito.Text = .Fields.Item("DS_CONTA_DEBITO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("CD_HISTORICO").Value) Then
                            txt_Historico.Text = .Fields.Item("CD_HISTORICO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("DS_HISTORICO").Value) Then
                            lbl_Historico.Text = .Fields.Item("DS_HISTORICO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("CD_CENTRO_CUSTO").Value) Then
                            txt_Centro_Custo.Text = .Fields.Item("CD_CENTRO_CUSTO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("DS_CENTRO_CUSTO").Value) Then
                            lbl_Centro_Custo.Text = .Fields.Item("DS_CENTRO_CUSTO").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("CD_CONTA_GERENCIAL").Value) Then
                            txt_Conta_Gerencial.Text = .Fields.Item("CD_CONTA_GERENCIAL").Value
                        End If
                        '
                        If Not IsDBNull(.Fields.Item("DS_CONTA_GERENCIAL").Value) Then
                            lbl_Conta_Gerencial.Text = .Fields.Item("DS_CONTA_GERENCIAL").Value
                        End If
                        '
                        ed_Configuracao.Text = .Fields.Item("CD_CONFIGURACAO").Value
                        lbl_Configuracao.Text = .Fields.Item("DS_TEXTO").Value
                        ' A configuration was found, so any error left on the branch field is
                        ' removed.
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        '
                    Else
                        '
                        ed_Configuracao.Text = ""
                        lbl_Configuracao.Text = ""
                        ' With no configuration row, only the configuration box and label are
                        ' blanked. Account, history and cost-centre values loaded earlier stay in
                        ' place.
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Configuração para a Filial Selecionada.", ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    ' Releases the recordset before txt_DescCampo is reset.
                    tabela = Nothing
                    '
                End With
                '
                txt_DescCampo = ""
                '
            End If
            '
        Catch ex As Exception
            ' Errors from the search or the query both end here. In that case txt_DescCampo keeps
            ' the value stored before the search.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            '
            Dim dbComando As String = "UPDATE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO SET X_IMPORTAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario
            ' Sets X_IMPORTAR = 1 on every staged row of the logged-in user. The CD_USUARIO filter
            ' leaves other users' rows in the same temporary table untouched, and the grid is
            ' reloaded after this so the new flags appear.
            CnBanco.Execute(dbComando)
            '
            Call Carrega_Grid()
            '
        Catch ex As Exception
            ' Reports a failed update or reload without changing the grid.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            '
            Dim dbComando As String = "UPDATE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO SET X_IMPORTAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario
            CnBanco.Execute(dbComando)
            '
            Call Carrega_Grid()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_Conta_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.GotFocus
        ' Hint text for the credit account field, with the same last argument as the debit field.
        Call ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)
    End Sub
    '
    Private Sub txt_Conta_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.LostFocus
        Call SemFocus(Me, txt_Conta_Credito, 1)
    End Sub
    '
    Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Credito.KeyDown
        ' Pressing the key held in Cd_Campo_Pesq opens the credit-account search as if its button
        ' had been clicked.
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                Call btn_Conta_Credito_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress
        '
        e.KeyChar = Letras(e.KeyChar, True)
        '
    End Sub
    '
    Private Sub txt_Conta_Credito_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Credito.Validating
        '
        Try
            '
            If txt_Conta_Credito.Text = txt_DescCampo Then
                '
                Exit Sub
                '
            End If
            '
            If IsNumeric(txt_Conta_Credito.Text) Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Crédito."
                ' The lookup uses the company's chart of accounts with X_TIPO = 0, and it has no
                ' branch or user-access filter, unlike the current-account lookup.
                Application.DoEvents()
                '
                Dim dbComando As String
                Dim tabela As New ADODB.Recordset
                With tabela
                    .ActiveConnection = CnBanco
                    ' A client cursor keeps the RecordCount = 0 test meaningful.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    '
                    dbComando = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Credito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND X_TIPO = 0"
                    '
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tabela, dbComando)
                    dbComando = String.Empty
                    '
                    If .RecordCount = 0 Then
                        '
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown ledger code keeps focus here with the error icon visible.
                        e.Cancel = True
                        '
                    Else
                        '
                        lbl_Conta_Credito.Text = .Fields.Item("DS_CONTA").Value
                        ' Clears the icon after a successful match.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                        '
                    End If
                    '
                    .Close()
                    ' The recordset is freed once the label is filled or the error is set.
                    tabela = Nothing
                    '
                End With
                '
            ElseIf txt_Conta_Credito.Text <> "" Then
                '
                frm_Nome = Me.Name & "_Credito"
                ' Non-numeric text opens the chart-of-accounts search. The _Credito suffix on
                ' frm_Nome and the empty table name are what set this call apart from the
                ' current-account search.
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
                '
                If Not IsNumeric(txt_Conta_Credito.Text) Then
                    '
                    txt_Conta_Credito.Text = ""
                    ' If the search leaves non-numeric text, the credit field, its label and its
                    ' error are reset.
                    lbl_Conta_Credito.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    '
                End If
                '
            Else
                '
                lbl_Conta_Credito.Text = ""
                ' An empty credit field passes validation with the label and icon cleared.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                '
            End If
            '
        Catch ex As Exception
            ' Failures are logged with the handler name instead of blocking the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click
        Try
            '
            frm_Nome = Me.Name & "_Credito"
            ' Same search call as the validator's non-numeric path, with the _Credito marker.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            '
        Catch ex As Exception
            ' Search errors are reported the same way as in the other handlers.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_Conta_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.GotFocus
        ' Hint text for the debit account field.
        Call ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
    End Sub
    '
    Private Sub txt_Conta_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.LostFocus
        ' Restores the field's appearance through SemFocus when focus leaves it.
        Call SemFocus(Me, txt_Conta_Debito, 1)
    End Sub
    '
    Private Sub txt_Conta_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Debito.KeyDown
        ' The search key in Cd_Campo_Pesq triggers the debit-account button handler.
        Try
            '
            If e.KeyCode = Cd_Campo_Pesq Then
                '
                Call btn_Conta_Debito_Click(sender, e)
                '
            End If
            '
        Catch ex As Exception
            ' Errors raised while opening the debit search are reported through Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_Conta_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
        '
        e.KeyChar = Letras(e.KeyChar, True)
        '
    End Sub
    '
End Class
