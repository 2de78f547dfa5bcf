' Validates and looks up the filter fields of a financial report form: current account, ledger
' account, salesperson, payment method and portfolio. Each code box passes keystrokes through
' Funcoes.Numeros and shows a hint on focus. The search key or the matching button opens a search
' form. On Validating, the typed code is resolved against the database, either filling the
' description label or setting an error and cancelling the focus change. Lookups open client-side
' ADODB recordsets on the shared ConexaoBd.CnBanco connection, with the typed code and the
' session's company and branch codes concatenated into the SQL.
Imports ADODB

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the current account code and enforces two things: access rules that depend on the
    ''' logged-in user, and, for the forecast cash-flow report, the account's cash-flow flag.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try

            ' A blank box clears the label but never cancels validation, so focus can always leave
            ' an empty field.
            If Trim(txt_Conta_Corrente.Text) = "" Then
                lbl_Conta_Corrente.Text = ""
                If X_Conta_Corrente_Obrigatorio = True Then
                    ' Blank text is never numeric, so when the system setting makes the account
                    ' mandatory, the warning is always shown here, but without e.Cancel.
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Conta Corrente é Obrigatório de Acordo com as Configurações Padrão do Sistema" & vbNewLine _
                                        & "Verifique as Configurações Padrão do Sistema.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
                Exit Sub
            End If

            ' Text equal to Variaveis.txt_DescCampo is left untouched: no lookup, and no change to
            ' the label or error.
            If txt_Conta_Corrente.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                ' DoEvents lets the status bar repaint with the wait message before the blocking
                ' queries run.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim St_Str As String = ""

                If cmb_Relatorio.Text = "Fluxo de Caixa Previsto" Then
                    ' ISNULL(COUNT(...), 0) yields 0 when no row matches. For example, an account
                    ' 12 without X_EXIBE_FLUXO_CAIXA = 1 counts 0, is rejected for this report,
                    ' and keeps focus in the box.
                    If Funcoes.retornarValorConsulta(Of Integer)($"SELECT ISNULL(COUNT(CD_CONTA_CORRENTE), 0) FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE X_EXIBE_FLUXO_CAIXA = 1 AND CD_CONTA_CORRENTE = {txt_Conta_Corrente.Text} ", 0, False) = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Filtro permitido apenas para contas correntes com fluxo de caixa", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount below the real row count, so the zero
                    ' check can rely on it.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Codigo_Usuario 0 takes the plain query at the Else, which requires the exact
                    ' branch. Any other user goes through the access-control setting
                    ' Usa_Controle_Conta_Corrente.
                    If Variaveis.Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' This reads (branch OR X_EXIBIR_TODAS_FILIAIS = 1) AND company.
                            ' Accounts marked for all branches pass from any branch of the company.
                            St_Str = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE " & _
                                                "(X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' A numeric group code takes precedence: the grant is checked per
                            ' access group; otherwise it is checked per user.
                            If IsNumeric(Variaveis.Cod_Grupo_Usuario) Then
                                ' The inner join keeps the account only if the group was granted
                                ' it. These queries read the tables directly and require the exact
                                ' branch, with no all-branches flag.
                                St_Str = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                        "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                        "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " & _
                                        "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                        "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                ' Same shape as the group query, but the grant is matched on
                                ' CD_CODUSUARIO for the individual user.
                                St_Str = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                        "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                        "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " & _
                                        "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                        "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        St_Str = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & _
                                        ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' Opens Rst with the chosen query, passing this method's name and the form
                    ' name along with it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Str)
                    ' The Finally guarantees Fechar_Recordset runs even if reading the field
                    ' throws; the exception then reaches the outer Catch.
                    Try
                    St_Str = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's description is used. Every branch above selects
                        ' DS_CONTA_CORRENTE, so the field name holds for all of them.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                    Fechar_Recordset(Rst)
                    End Try
                End With
                Rst = Nothing
            Else
                ' Non-numeric, non-blank text clears the label, and as with a blank box,
                ' validation is not cancelled.
                lbl_Conta_Corrente.Text = ""
                If X_Conta_Corrente_Obrigatorio = True Then
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Conta Corrente é Obrigatório de Acordo com as Configurações Padrão do Sistema" & vbNewLine _
                                        & "Verifique as Configurações Padrão do Sistema.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both cash-flow reports use the dedicated current-account search; every other report opens
    ''' the generic search form.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click
        Try
            If cmb_Relatorio.Text = "Fluxo de Caixa Previsto" Then
                ChamarFormularioPesquisaContaCorrente()
            ElseIf cmb_Relatorio.Text = "Fluxo de Caixa Posições" Then
                ChamarFormularioPesquisaContaCorrente()
            Else
                ' Mid keeps the first 18 characters of the form name. "frm_Rel_Financeiro" is
                ' exactly 18 long, so a form with that name passes its whole name, while a longer
                ' name is cut.
                frm_Nome = Mid(Me.Name, 1, 18)
                Procedures.Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hint text while the ledger-account box has focus; SemFocus on LostFocus is its
    ''' counterpart.
    ''' </summary>
    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus
        Procedures.ComFocus(Me, Me.txt_Conta_Contabil, "Código da Conta Contábil para Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus
        Procedures.SemFocus(Me, Me.txt_Conta_Contabil, 1)
    End Sub

    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            ' The search key (Cd_Campo_Pesq) runs the same path as clicking the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        ' The typed char goes to its Int32 code, through Funcoes.Numeros, and back to a char, so
        ' the box receives whatever character Numeros returns.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the ledger account code. Unlike the current account, there is no mandatory setting,
    ''' so a blank box is simply cleared.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            If Trim(txt_Conta_Contabil.Text) = "" Then
                lbl_Conta_Contabil.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Conta_Contabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim St_Str As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The plan of accounts is filtered by company only, with no branch or active
                    ' condition.
                    St_Str = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Str)
                    St_Str = String.Empty

                    ' RecordCount is the true count here because of the client-side cursor set
                    ' above.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text clears the label and error without cancelling, so focus may
                ' leave.
                lbl_Conta_Contabil.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Publishes this form's name in frm_Nome before the plan-of-accounts search opens.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 18)
            Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''Vendedor
    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ' Passes 0 as the last argument where the other fields' GotFocus handlers pass 1.
        Procedures.ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Procedures.SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the salesperson code. It only accepts entities flagged X_VENDEDOR = 1, further
    ''' narrowed by the branch filter.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If Trim(txt_Vendedor.Text) = "" Then
                lbl_Vendedor.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim St_Str As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Get_Filtro_Entidade_Filial(Me) is appended right after "X_VENDEDOR = 1", so
                    ' any non-empty fragment it returns must start with its own separator.
                    St_Str = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, St_Str)
                    St_Str = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Vendedor.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix yields "frm_Rel_Financeiro_Vendedor" for this form name,
            ' distinguishing this search from the plain value set by the other buttons.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Vendedor"
            ' The shared entity search form gets its caption set before being shown.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Procedures.ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Procedures.SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' This check does not trim, so whitespace-only text falls through to IsNumeric, fails
            ' it, and ends in the Else that clears the label.
            If txt_FrPagto.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim rst As New ADODB.Recordset
                With rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str As String

                    ' When validarFiliaisCarteiraPagamento is set, the query comes from
                    ' ValidarFiliaisFormaPagamento and must also return DS_FORMA_PAGAMENTO for the
                    ' read below. CInt throws for numeric text outside Int32, e.g. "3000000000",
                    ' and the outer Catch reports it.
                    If validarFiliaisCarteiraPagamento Then
                        str = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        ' Without the branch check, any active payment method with that code is
                        ' accepted.
                        str = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, str)
                    str = String.Empty

                    ' A zero count keeps focus in the box until a valid code or a blank is
                    ' entered.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst = Nothing
            Else
                lbl_FrPagto.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix tags this call in frm_Nome before the generic search form
            ' opens for payment methods.
            frm_Nome = Mid(Me.Name, 1, 18) & "_FrPagto"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the portfolio hint while the box has focus.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, Me.txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key runs the portfolio button's click handler, matching the other code
            ' fields.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
