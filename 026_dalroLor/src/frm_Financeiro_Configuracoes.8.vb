' Handles the input events for several default-setting fields on the financial configuration form:
' three current-account code boxes for cheques, a credit-analysis validity-days box and a cheque
' wallet code box. Each account box passes keystrokes through Funcoes.Numeros. On Validating it
' builds a SELECT whose shape depends on Variaveis.Codigo_Usuario, Usa_Controle_Conta_Corrente and
' Variaveis.Cod_Grupo_Usuario, then either shows the account description in its label or flags the
' box on frm_Principal.ErrorProvider and cancels the focus change. Each account box has a search
' button that writes a tag into the shared Variaveis.frm_Nome and opens
' frm_PesqFinanceiro_Conta_Corrente through Centra_Pesquisa; for the two TRF boxes, the key in
' Variaveis.Cd_Campo_Pesq triggers the same search. Focus events delegate to ComFocus and
' SemFocus, and handlers with a Try pass exceptions to Trata_Erros with their own method name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Modelos

Partial Public Class frm_Financeiro_Configuracoes
    Inherits Form

    ''' <summary>
    ''' Converts the typed character to its code, passes it to Funcoes.Numeros and substitutes the
    ''' character for the returned code. Because e.KeyChar is replaced before the TextBox processes
    ''' the key, the substitute, not the original, reaches the text.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_CHQ_Emitido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Padrao_CHQ_Emitido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs when the box is about to lose focus. If a matching account exists, its description goes
    ''' into lbl_Conta_Corrente_Padrao_CHQ_Emitido. Otherwise the box is flagged and e.Cancel keeps
    ''' focus in it until a valid code is entered or the text stops being numeric.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_CHQ_Emitido_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Conta_Corrente_Padrao_CHQ_Emitido.Validating
        ' Declared outside the Try so the Catch can still reach it; it is still Nothing if the
        ' exception happens before the recordset is created.
        Dim rst_Fin_Conta_Corrente As ADODB.Recordset = Nothing
        Try
            ' When the text equals Variaveis.txt_DescCampo the handler leaves at once: no query
            ' runs, the label and error icon are left as they were, and validation is not
            ' cancelled.
            If txt_Conta_Corrente_Padrao_CHQ_Emitido.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up. Anything else, an empty box included, goes to the
            ' Else branch, which clears the description and the error and lets focus move on.
            If IsNumeric(txt_Conta_Corrente_Padrao_CHQ_Emitido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Padrão Cheque Emitido."
                ' Pumps pending messages so the status bar repaints with the new text before the
                ' query blocks the UI thread; this handler never resets the status text
                ' afterwards.
                Application.DoEvents()
                rst_Fin_Conta_Corrente = New ADODB.Recordset
                Dim Sql As String
                With rst_Fin_Conta_Corrente
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, so RecordCount below
                    ' reports the real row count the found/not-found test depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' User code 0, or Usa_Controle_Conta_Corrente = 0, leads to the plain query on
                    ' SEL_FINANCEIRO_CONTA_CORRENTE. Only a nonzero user with the control flag set
                    ' gets a query restricted to accounts granted through the access tables.
                    If Variaveis.Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' Filters by the typed code and the current Variaveis.Codigo_Filial
                            ' and Codigo_Empresa, so the same account code belonging to another
                            ' branch or company is reported as not found.
                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_CHQ_Emitido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                        Else
                            ' A numeric group code selects the group grant table (matched on
                            ' CD_GRUPO); otherwise the per-user grant table is used. Example: user
                            ' 7, flag 1, group "3", text "15" produces a join requiring CD_GRUPO =
                            ' 3 and CD_CONTA_CORRENTE = 15 in the current branch and company. An
                            ' account not granted to group 3 returns no row and is rejected
                            ' exactly like a nonexistent one.
                            If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                                      "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_CHQ_Emitido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            Else
                                ' Per-user branch, matched on CD_CODUSUARIO =
                                ' Variaveis.Codigo_Usuario. It selects the same DS_CONTA_CORRENTE
                                ' column as the group branch, so the field read below works
                                ' whichever query ran.
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_CHQ_Emitido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        ' Same text as the flag-off query: a user code of 0 skips the grant tables
                        ' whatever the value of Usa_Controle_Conta_Corrente.
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_CHQ_Emitido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If
                    ' Abrir_RecordSet opens the built query into rst_Fin_Conta_Corrente, receiving
                    ' the current handler name and the form name along with it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Fin_Conta_Corrente, Sql)
                    Sql = String.Empty
                    ' Zero rows covers both a code that does not exist and, under access control,
                    ' a code not granted to this user or group.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_CHQ_Emitido, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box, so the user cannot leave
                        ' it while the flagged code remains.
                        e.Cancel = True
                    Else
                        ' Reads DS_CONTA_CORRENTE from the first row. If that column is DBNull,
                        ' the implicit conversion to String throws and the Catch reports it.
                        lbl_Conta_Corrente_Padrao_CHQ_Emitido.Text = .Fields("DS_CONTA_CORRENTE").Value
                        ' An empty message removes any icon left on the box by an earlier failed
                        ' attempt.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_CHQ_Emitido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closed here on the success and not-found paths. The Catch closes it when an
                    ' exception skips this line.
                    .Close()
                End With
                rst_Fin_Conta_Corrente = Nothing
            Else
                ' Clears the label so a description from an earlier valid code does not stay
                ' beside text that is no longer a code.
                lbl_Conta_Corrente_Padrao_CHQ_Emitido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_CHQ_Emitido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            ' Closes the recordset when the exception stopped the Try before its .Close ran.
            Fechar_Recordset(rst_Fin_Conta_Corrente)
            ' The report joins the exception message and this handler's name. The Catch does not
            ' set e.Cancel, so focus may leave the box after a failed lookup.
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is written before Centra_Pesquisa so the tag is already in place when the
    ''' search form opens. Each of the three buttons appends its own suffix to Me.Name, which keeps
    ''' the tags distinct.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Padrao_CHQ_Emitido_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Conta_Corrente_Padrao_CHQ_Emitido.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Conta_Corrente_Padrao_CHQ_Emitido"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.GotFocus
        ' Passes the form, the box, the prompt text for this field and 0 to ComFocus.
        Call ComFocus(Me, txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido, "Código da Conta Corrente TRF Padrão Cheque Emitido.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido, 1)
    End Sub

    ''' <summary>
    ''' When the pressed key equals Variaveis.Cd_Campo_Pesq, the button's Click handler is called
    ''' directly with the KeyEventArgs as its EventArgs, so the key and the button open the same
    ''' search.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido_Baixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido_Click(sender, e)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup flow as the CHQ_Emitido box, with its own status text and label. The three
    ''' Validating handlers repeat the query-building rules, so a change to those rules has to be
    ''' made in each one to keep the fields consistent.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Validating
        Dim rst_Fin_Conta_Corrente As ADODB.Recordset = Nothing
        Try
            ' Same early exit as the other boxes: matching Variaveis.txt_DescCampo skips the
            ' lookup entirely.
            If txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente TRF Padrão Cheque Emitido."
                Application.DoEvents()
                rst_Fin_Conta_Corrente = New ADODB.Recordset
                Dim Sql As String
                With rst_Fin_Conta_Corrente
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' The client-side cursor is again what makes the RecordCount test reliable.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If Variaveis.Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                        Else
                            ' Chooses between the group grant table and the per-user grant table
                            ' by whether Variaveis.Cod_Grupo_Usuario is numeric.
                            If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                                      "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            Else
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Fin_Conta_Corrente, Sql)
                    Sql = String.Empty
                    ' No row means an unknown code or, with access control on, one not granted to
                    ' this user or group; in both cases focus stays in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description is shown only when a row was found, replacing whatever
                        ' the label held before.
                        lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst_Fin_Conta_Corrente = Nothing
            Else
                lbl_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Emitido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            ' Closes the recordset if the exception stopped the Try before the normal close; the
            ' error is then reported without cancelling validation.
            Fechar_Recordset(rst_Fin_Conta_Corrente)
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Conta_Corrente_Padrao_TRF_CHQ_Emitido.Click
        Try
            ' Writes this box's own tag before the shared search form is opened.
            Variaveis.frm_Nome = Me.Name & "_Conta_Corrente_Padrao_TRF_CHQ_Emitido"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.GotFocus
        ' The prompt passed to ComFocus for this TRF box reads the same as a plain "Cheque
        ' Recebido" account prompt.
        Call ComFocus(Me, txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido, "Código da Conta Corrente Padrão Cheque Recebido.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido, 1)
    End Sub

    ''' <summary>
    ''' Uses the same search-key shortcut as the other TRF box, routed to this box's own button
    ''' handler.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido_Baixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido_Click(sender, e)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.KeyPress
        ' The same Funcoes.Numeros character substitution as the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Third copy of the account lookup, writing to lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido with
    ''' its own status text.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Validating
        Dim rst_Fin_Conta_Corrente As ADODB.Recordset = Nothing
        Try
            If txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Padrão Cheque Recebido."
                Application.DoEvents()
                rst_Fin_Conta_Corrente = New ADODB.Recordset
                Dim Sql As String
                With rst_Fin_Conta_Corrente
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Same branch order: user 0 or flag 0 gives the plain view query, otherwise
                    ' the group or per-user grant query.
                    If Variaveis.Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                        Else
                            If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                                Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                                      "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                                      "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Variaveis.Cod_Grupo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            Else
                                Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                                      "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE " &
                                      "INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ") AND " &
                                      "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Fin_Conta_Corrente, Sql)
                    Sql = String.Empty
                    ' An empty result flags the box with the shared ErrorProvider message and
                    ' keeps focus here.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst_Fin_Conta_Corrente = Nothing
            Else
                ' Non-numeric text clears both the description and the error icon, and the handler
                ' does not cancel.
                lbl_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Padrao_TRF_CHQ_Recebido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Fechar_Recordset(rst_Fin_Conta_Corrente)
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Conta_Corrente_Padrao_TRF_CHQ_Recebido.Click
        Try
            ' Uses the suffix _Conta_Corrente_Padrao_TRF_CHQ_Recebido, separate from the two other
            ' account buttons.
            Variaveis.frm_Nome = Me.Name & "_Conta_Corrente_Padrao_TRF_CHQ_Recebido"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Validade_Analise_Consulta_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Validade_Analise_Consulta_Credito.GotFocus
        ' The validity field is a number of days; ComFocus receives its prompt and 0.
        Call ComFocus(Me, txt_Validade_Analise_Consulta_Credito, "Dias Validade Análise/Consulta de Crédito.", 0)
    End Sub

    Private Sub txt_Validade_Analise_Consulta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Validade_Analise_Consulta_Credito.KeyPress
        ' Keystrokes go through the same Funcoes.Numeros substitution as the account codes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Validade_Analise_Consulta_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Validade_Analise_Consulta_Credito.LostFocus
        Call SemFocus(Me, txt_Validade_Analise_Consulta_Credito, 1)
    End Sub

    ''' <summary>
    ''' This box has no database lookup. After the same Variaveis.txt_DescCampo guard it only calls
    ''' Formata_Campos, and it never sets e.Cancel.
    ''' </summary>
    Private Sub txt_Validade_Analise_Consulta_Credito_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Validade_Analise_Consulta_Credito.Validating
        Try
            If txt_Validade_Analise_Consulta_Credito.Text = Variaveis.txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Despite the _Emitido in its name, the Handles clause binds this to
    ''' txt_Carteira_Padrao_Cheques_Recebidos. It is the only focus handler here that passes 1
    ''' rather than 0 as ComFocus's last argument.
    ''' </summary>
    Private Sub txt_Carteira_Padrao_Cheques_Recebidos_Emitidos_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Padrao_Cheques_Recebidos.GotFocus
        Call ComFocus(Me, txt_Carteira_Padrao_Cheques_Recebidos, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_Padrao_Cheques_Recebidos_Emitidos_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Padrao_Cheques_Recebidos.LostFocus
        Call SemFocus(Me, txt_Carteira_Padrao_Cheques_Recebidos, 1)
    End Sub
    ''' <summary>
    ''' The Handles clause binds this to txt_Carteira_Padrao_Cheques_Recebidos, and it uses the same
    ''' Funcoes.Numeros substitution as the other code fields.
    ''' </summary>
    Private Sub txt_Carteira_Padrao_Cheques_Recebidos_Emitidos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_Padrao_Cheques_Recebidos.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
