' Wires the carteira, forma de pagamento, conta corrente and empresa lookup boxes, with separate
' boleto variants of carteira and forma de pagamento, to focus hints, keystroke filtering, a
' search-key shortcut and validation. Each Validating handler builds a SQL lookup from the typed
' code and opens it through Abrir_RecordSet on the shared CnBanco connection. A match fills the
' paired label and clears the error icon; no match flags the field and cancels the focus change.
' Search buttons set the shared Ds_Campo_Origem and frm_nome before calling Centra_Pesquisa, and
' the KeyDown handlers reuse those buttons.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports System.Reflection

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when txt_Carteira loses focus. On a match, lbl_Carteira gets DS_CARTEIRA; otherwise
    ''' e.Cancel holds the focus until the user enters a valid code, a non-numeric value or the
    ''' txt_DescCampo text.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            Dim Sql As String

            ' Text equal to txt_DescCampo returns at once: no query runs, and the label and error
            ' icon keep their current state.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Anything IsNumeric rejects, including an empty box, skips the lookup and goes to the
            ' Else branch, which clears the description and the error so the field can be left
            ' blank.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rec_Aux = New Recordset

                With Rec_Aux
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount report the real row count; with a
                    ' server-side cursor ADO can return -1, which the = 0 test below would treat
                    ' as a match.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' With validarFiliaisCarteiraPagamento set, ValidarFiliaisCarteira builds the
                ' query, and its result must still expose DS_CARTEIRA for the read below.
                ' Otherwise code 12 gives "... WHERE CD_CARTEIRA = 12 AND X_ATIVO = 1", so an
                ' inactive carteira counts as not found.
                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    Sql = "SELECT DS_CARTEIRA " &
                        "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                        "WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                        " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Aux, Sql)

                Sql = String.Empty

                ' Zero rows shows the error icon and sets e.Cancel, which in WinForms keeps focus
                ' in the box; lbl_Carteira keeps whatever text it had before.
                If Rec_Aux.RecordCount = 0 Then
                    Provider_Erro(frm_principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only the current first row is read; any further rows are ignored.
                    lbl_Carteira.Text = Rec_Aux.Fields("DS_CARTEIRA").Value

                    ' An empty message clears any icon left from an earlier failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec_Aux.Close()
                Rec_Aux = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' On an exception e.Cancel is still False, so focus leaves the field even though the
            ' code was not confirmed; the message and method name go to Trata_Erros.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Ds_Campo_Origem and frm_nome are shared state, so they are assigned before Centra_Pesquisa
    ''' opens frm_PesqPadrao for frm_Carteira. btnCarteiraBoleto_Click uses the same frm_nome and
    ''' differs only in the origin value.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            Ds_Campo_Origem = "Carteira"
            frm_nome = Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteiraBoleto_GotFocus(sender As Object, e As EventArgs) Handles txtCarteiraBoleto.GotFocus
        ' The last argument is 1 here and in most focus handlers; txt_Conta_Corrente_GotFocus
        ' passes 0.
        ComFocus(Me, txtCarteiraBoleto, "Código da Carteira.", 1)
    End Sub

    Private Sub txtCarteiraBoleto_LostFocus(sender As Object, e As EventArgs) Handles txtCarteiraBoleto.LostFocus
        SemFocus(Me, txtCarteiraBoleto, 1)
    End Sub

    Private Sub txtCarteiraBoleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteiraBoleto.KeyPress
        ' Numeros receives the typed character's code, and the character for the code it returns
        ' replaces the keystroke. Whatever Numeros maps a key to is what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteiraBoleto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraBoleto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as btnCarteiraBoleto,
            ' passing the KeyEventArgs on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btnCarteiraBoleto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as txt_Carteira_Validating but writes to lblCarteiraBoleto.
    ''' txtFormaPagamentoBoleto_Validating can also fill this box directly.
    ''' </summary>
    Private Sub txtCarteiraBoleto_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraBoleto.Validating
        Try
            Dim Sql As String

            If txtCarteiraBoleto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtCarteiraBoleto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()

                Dim Rec_Aux = New Recordset

                With Rec_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(txtCarteiraBoleto.Text, False, False)
                Else
                    Sql = "SELECT DS_CARTEIRA " &
                        "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                        "WHERE CD_CARTEIRA = " & txtCarteiraBoleto.Text &
                        " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Aux, Sql)

                Sql = String.Empty

                ' Not found: e.Cancel keeps focus here and lblCarteiraBoleto is left as it was.
                If Rec_Aux.RecordCount = 0 Then
                    Provider_Erro(frm_principal.ErrorProvider, txtCarteiraBoleto, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lblCarteiraBoleto.Text = Rec_Aux.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraBoleto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec_Aux.Close()
                Rec_Aux = Nothing
            Else
                lblCarteiraBoleto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCarteiraBoleto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCarteiraBoleto_Click(sender As Object, e As EventArgs) Handles btnCarteiraBoleto.Click
        Try
            ' Only this origin value distinguishes the boleto search from btn_Carteira_Click;
            ' frm_nome is identical.
            Ds_Campo_Origem = "Carteira_Boleto"
            frm_nome = Name & "_Carteira"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the forma de pagamento either through ValidarFiliaisFormaPagamento or directly in
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO, then writes DS_FORMA_PAGAMENTO to lbl_FrPagto. The second
    ''' argument is True here, whereas the carteira calls pass False.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            Dim Sql As String

            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim Rec_Aux = New Recordset

                With Rec_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    ' Whatever query ValidarFiliaisFormaPagamento returns must include
                    ' DS_FORMA_PAGAMENTO, since that is the column read on a match.
                    Sql = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, True, False)
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO " &
                        "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                        "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text &
                        " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Aux, Sql)

                Sql = String.Empty
                ' Zero rows flags the box and cancels the focus change; the earlier lbl_FrPagto
                ' text is kept.
                If Rec_Aux.RecordCount = 0 Then
                    Provider_Erro(frm_principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Rec_Aux.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rec_Aux.Close()
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The boleto search sets the same frm_nome but the origin "FrPgto_Boleto", so only
            ' Ds_Campo_Origem tells the two apart.
            Ds_Campo_Origem = "FrPgto"
            frm_nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamentoBoleto_GotFocus(sender As Object, e As EventArgs) Handles txtFormaPagamentoBoleto.GotFocus
        ComFocus(Me, txtFormaPagamentoBoleto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txtFormaPagamentoBoleto_LostFocus(sender As Object, e As EventArgs) Handles txtFormaPagamentoBoleto.LostFocus
        SemFocus(Me, txtFormaPagamentoBoleto, 1)
    End Sub

    Private Sub txtFormaPagamentoBoleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamentoBoleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFormaPagamentoBoleto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamentoBoleto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btnFormaPagamentoBoleto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Differs from txt_FrPagto_Validating in two ways. It reads the
    ''' sel_FINANCEIRO_FORMAS_PAGAMENTO view, which also returns the PDV carteira. It then uses that
    ''' carteira to prefill the boleto carteira.
    ''' </summary>
    Private Sub txtFormaPagamentoBoleto_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoBoleto.Validating
        Try
            Dim Sql As String

            If txtFormaPagamentoBoleto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txtFormaPagamentoBoleto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim Rec_Aux = New Recordset

                With Rec_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisFormaPagamento(txtFormaPagamentoBoleto.Text, True, False)
                Else
                    ' Example: code 4 gives "... FROM DBO.sel_FINANCEIRO_FORMAS_PAGAMENTO WHERE
                    ' CD_FORMA_PAGAMENTO = 4 AND X_ATIVO = 1", returning the description plus
                    ' CD_CARTEIRA_PDV and DS_CARTEIRA_PDV.
                    Sql = "SELECT DS_FORMA_PAGAMENTO, CD_CARTEIRA_PDV, DS_CARTEIRA_PDV " &
                        "FROM DBO.sel_FINANCEIRO_FORMAS_PAGAMENTO " &
                        "WHERE CD_FORMA_PAGAMENTO = " & txtFormaPagamentoBoleto.Text &
                        " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Aux, Sql)

                Sql = String.Empty

                If Rec_Aux.RecordCount = 0 Then
                    Provider_Erro(frm_principal.ErrorProvider, txtFormaPagamentoBoleto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' AndAlso reads CD_CARTEIRA_PDV only when this handler's own query, which
                    ' selects that column, was the one run. A NULL value leaves txtCarteiraBoleto
                    ' and its label unchanged. Setting Text in code does not raise
                    ' txtCarteiraBoleto's Validating, so the copied code is not re-checked.
                    If Not validarFiliaisCarteiraPagamento AndAlso Not IsDBNull(Rec_Aux.Fields("CD_CARTEIRA_PDV").Value) Then
                        txtCarteiraBoleto.Text = Rec_Aux.Fields("CD_CARTEIRA_PDV").Value
                        lblCarteiraBoleto.Text = Rec_Aux.Fields("DS_CARTEIRA_PDV").Value
                    End If
                    ' The description is set whether or not a PDV carteira was copied.
                    lblFormaBoleto.Text = Rec_Aux.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoBoleto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec_Aux.Close()
            Else
                lblFormaBoleto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoBoleto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFormaPagamentoBoleto_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoBoleto.Click
        Try
            Ds_Campo_Origem = "FrPgto_Boleto"
            frm_nome = Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' All five filter options call Contas_AReceber with no argument, so the handlers themselves
    ''' never tell the options apart.
    ''' </summary>
    Private Sub X_EmAberto_Click(sender As Object, e As EventArgs) Handles X_EmAberto.Click
        Contas_AReceber()
    End Sub

    Private Sub X_AVencer_Click(sender As Object, e As EventArgs) Handles X_AVencer.Click
        Contas_AReceber()
    End Sub

    Private Sub X_Baixados_Click(sender As Object, e As EventArgs) Handles X_Baixados.Click
        Contas_AReceber()
    End Sub

    Private Sub X_Todos_Click(sender As Object, e As EventArgs) Handles X_Todos.Click
        Contas_AReceber()
    End Sub

    Private Sub X_Vencidos_Click(sender As Object, e As EventArgs) Handles X_Vencidos.Click
        Contas_AReceber()
    End Sub

    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As System.Object, e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Chooses one of four queries from the user code and the access-control settings. Like the
    ''' other lookups, it then shows DS_CONTA_CORRENTE in lbl_Conta_Corrente or flags the field and
    ''' cancels.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            Dim Sql As String

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                System.Windows.Forms.Application.DoEvents()

                Dim Rec_Aux As ADODB.Recordset = New ADODB.Recordset

                With Rec_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Codigo_Usuario = 0 skips the access checks and uses the last query. Any other
                ' user is routed by Usa_Controle_Conta_Corrente and Cod_Grupo_Usuario.
                If Codigo_Usuario <> 0 Then
                    If Usa_Controle_Conta_Corrente = 0 Then
                        ' The account must belong to the current company, and to the current
                        ' branch unless flagged X_EXIBIR_TODAS_FILIAIS = 1.
                        Sql = "SELECT DS_CONTA_CORRENTE " &
                        "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                        "WHERE (X_ATIVO = 1) " &
                        "AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                        "AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                        ' With access control on and a numeric Cod_Grupo_Usuario, the account must
                        ' be granted to that group and be active in the current branch and
                        ' company. Example: group 3, account 10, branch 2, company 1 matches only
                        ' if a grant row pairs group 3 with account 10 and that account has
                        ' CD_FILIAL 2 and CD_EMPRESA 1. X_EXIBIR_TODAS_FILIAIS is not consulted
                        ' here.
                        Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                        "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                        "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                        "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " &
                        "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                        "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " &
                        "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " &
                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " &
                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND " &
                        "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else
                        ' Otherwise the grant is looked up per user by Codigo_Usuario, with the
                        ' same active, branch and company conditions. A user with no grant row for
                        ' the typed account gets the not-found error.
                        Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, " &
                              "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " &
                              "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " &
                              "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " &
                              "ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                              "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND " &
                              "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND " &
                              "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                    End If
                Else
                    ' With no user code, the view is filtered by strict branch equality. The
                    ' X_EXIBIR_TODAS_FILIAIS exception from the first branch does not apply.
                    Sql = "SELECT DS_CONTA_CORRENTE " &
                    "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " &
                    "WHERE (X_ATIVO = 1) " &
                    "AND  (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " &
                    "AND (CD_FILIAL = " & Codigo_Filial & ") " &
                    "AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, Rec_Aux, Sql)
                Sql = String.Empty

                ' The same not-found and found handling applies whichever of the four queries ran;
                ' each one selects DS_CONTA_CORRENTE.
                If Rec_Aux.RecordCount = 0 Then
                    Provider_Erro(frm_principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente.Text = Rec_Aux.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rec_Aux.Close()
                Rec_Aux = Nothing
            Else
                lbl_Conta_Corrente.Text = ""
                Provider_Erro(frm_principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_nome to the bare form name and does not assign Ds_Campo_Origem, so that keeps
    ''' whatever an earlier search left in it. It then opens frm_PesqFinanceiro_Conta_Corrente.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_nome = Name
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Filters keystrokes with NumerosP rather than Numeros, so empresa codes follow that
        ' function's mapping from character code to replacement code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
