' Looks up and validates the code fields of a daily financial entry form: checking account,
' accounting history, accounting date, and the outgoing and incoming ledger accounts. Every code
' field follows one cycle: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters the
' typed character, and the search key in KeyDown runs the field's button handler. That button sets
' Variaveis.frm_Nome and opens a search form through Centra_Pesquisa. Validating handlers query
' CnBanco through Abrir_RecordSet, put the matching description in the field's label, and set
' e.Cancel to keep focus when no row matches. Text that is not numeric opens the search form
' instead of running a query.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Chooses one of four queries. With Codigo_Usuario = 0, the account must belong to the current
    ''' branch exactly. With a nonzero user and Usa_Controle_Conta_Corrente = 0, accounts flagged
    ''' for all branches also match. Otherwise the account must also appear in the access table for
    ''' the user's group when Cod_Grupo_Usuario is numeric, or in the per-user access table when it
    ''' is not.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Dim RTabela As Recordset = Nothing
        Try
            ' An empty field shows the error but leaves e.Cancel unset, so focus can still move
            ' on.
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Corrente.Text = ""

            ElseIf txt_Conta_Corrente.Text = Variaveis.txt_DescCampo Then
            ElseIf IsNumeric(txt_Conta_Corrente.Text) = True Then
                ' Reached only for numeric text. DoEvents lets the status bar repaint before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                RTabela = New ADODB.Recordset
                Dim SQL As String = ""

                With RTabela
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report the real RecordCount, which the
                    ' zero-row test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Codigo_Usuario = 0 skips every access-table join. This branch is also the
                    ' only one that ignores X_EXIBIR_TODAS_FILIAIS.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' The OR is grouped with the branch test only, so an account with
                            ' X_EXIBIR_TODAS_FILIAIS = 1 matches for any branch of the current
                            ' company. The two grouped queries below also require CD_EMPRESA.
                            SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ' Group access takes precedence. The per-user table is used only when
                            ' Cod_Grupo_Usuario is not numeric.
                            If IsNumeric(Cod_Grupo_Usuario) = True Then
                                SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                      "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                            Else
                                SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " &
                                      "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " &
                                      "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                            End If
                        End If
                    Else
                        SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    ' Abrir_RecordSet opens RTabela with the built SQL and is given this method's
                    ' name and the form's name. SQL is cleared right after.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RTabela, SQL)
                    SQL = String.Empty

                    ' No visible active account for the typed code: show the error and cancel so
                    ' focus stays in the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label becomes "DS_CONTA_CORRENTE - CD_CONTA_CTB: DS_CONTA" when a
                        ' ledger account is linked. For example, "Caixa", 1101 and "Caixa Geral"
                        ' give "Caixa - 1101: Caixa Geral". Without a linked ledger account, only
                        ' the description is shown.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                        If IsDBNull(.Fields("CD_CONTA_CTB").Value) = False Then
                            lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & " - " & .Fields("CD_CONTA_CTB").Value
                            lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & ": " & .Fields("DS_CONTA").Value
                        End If

                        ' An empty message clears any earlier error icon on the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed on the success path here, and by Fechar_Recordset in
                    ' the Catch block when an exception occurs.
                    .Close()
                End With

                RTabela = Nothing

            ElseIf txt_Conta_Corrente.Text <> "" Then
                ' Non-numeric text is treated as a search request. frm_Nome records which form
                ' opened the search.
                Variaveis.frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                ' If the search leaves the field non-numeric, the field and label are cleared
                ' rather than left holding search text.
                If IsNumeric(txt_Conta_Corrente.Text) = False Then
                    txt_Conta_Corrente.Text = ""
                    lbl_Conta_Corrente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Exceptions are reported and not rethrown. Validation is then cancelled, so focus
            ' stays in the field.
            e.Cancel = True
            ' Releases a recordset that may still be open when the failure happened mid-query.
            Fechar_Recordset(RTabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the same account search that the Validating handler opens for non-numeric text.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Corrente.Click
        Variaveis.frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
    End Sub


    Private Sub txt_Historico_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub
    ''' <summary>
    ''' Pressing the configured search key (Variaveis.Cd_Campo_Pesq) behaves like clicking the
    ''' search button.
    ''' </summary>
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        ' The typed character is replaced by whatever Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' Same lookup cycle as the checking account, with one unconditional query: the history code
    ''' must exist and be active. No branch, company or access filters apply.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Dim RTabela As Recordset = Nothing
        Try
            ' Empty text shows the error without cancelling, so the field can be left blank.
            If txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Historico.Text = Variaveis.txt_DescCampo Then
            ElseIf IsNumeric(txt_Historico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                RTabela = New ADODB.Recordset
                Dim SQL As String

                With RTabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RTabela, SQL)
                    SQL = String.Empty

                    ' An unknown or inactive history code cancels validation and keeps focus in
                    ' the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the history description next to the code.
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                RTabela = Nothing

            ElseIf txt_Historico.Text <> "" Then
                ' The "_Historicos" suffix lets the shared frm_PesqPadrao search form tell which
                ' caller and field it serves.
                Variaveis.frm_Nome = Me.Name & "_Historicos"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                ' A search that leaves non-numeric text behind clears both the field and its
                ' label.
                If IsNumeric(txt_Historico.Text) = False Then
                    txt_Historico.Text = ""
                    lbl_Historico.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            e.Cancel = True
            Fechar_Recordset(RTabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        ' Uses the same frm_Nome suffix as the Validating path, so both routes fill the same
        ' field.
        Variaveis.frm_Nome = Me.Name & "_Historicos"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    End Sub


    Private Sub txt_DtContabil_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtContabil.GotFocus
        Call ComFocus(Me, txt_DtContabil, "Data de Lançamento Contábil.", 0)
    End Sub
    Private Sub txt_DtContabil_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtContabil.LostFocus
        Call SemFocus(Me, txt_DtContabil, 1)
    End Sub
    Private Sub txt_DtContabil_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtContabil.KeyPress
        ' The character is round-tripped through its code so that Funcoes.Numeros decides what the
        ' field receives.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Empty text only shows an error. Otherwise Funcoes.Format_Data checks, and receives the
    ''' textbox to work on, the typed date. A False result cancels validation.
    ''' </summary>
    Private Sub txt_DtContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtContabil.Validating
        Try
            If txt_DtContabil.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtContabil, "A Data de Contábil é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Whitespace-only text skips Format_Data and passes without error.
                If Trim(txt_DtContabil.Text) <> "" Then
                    If Funcoes.Format_Data(txt_DtContabil, txt_DtContabil.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Conta_Contabil_Saida_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Contabil_Saida.GotFocus
        Call ComFocus(Me, txt_Conta_Contabil_Saida, "Código da Conta Contábil de Saida.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_Saida_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Contabil_Saida.LostFocus
        Call SemFocus(Me, txt_Conta_Contabil_Saida, 1)
    End Sub
    Private Sub txt_Conta_Contabil_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_Saida.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Conta_Contabil_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_Saida.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Conta_Contabil_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The outgoing ledger account depends on a checking account being entered first. If none is
    ''' entered, the error goes on the checking-account field and this field is cleared.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Saida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Saida.Validating
        Dim RTabela As Recordset = Nothing
        Try
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Conta_Contabil_Saida.Text = ""

            Else
                ' The outgoing and incoming ledger accounts must differ. The handler exits with
                ' the error shown but without setting e.Cancel, so focus can still move on.
                If txt_Conta_Contabil_Saida.Text <> "" AndAlso txt_Conta_Contabil_Saida.Text.Equals(txt_Conta_Contabil_Entrada.Text) Then
                    lbl_Conta_Contabil_Saida.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "Conta Contábil já informada para Entrada", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If

                ' Clears any earlier "already used for Entrada" error before the lookup runs.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "", ErrorIconAlignment.MiddleLeft)

                If IsNumeric(txt_Conta_Contabil_Saida.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Saída."
                    Application.DoEvents()

                    RTabela = New ADODB.Recordset
                    Dim SQL As String

                    With RTabela
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only active accounts of the current company with X_TIPO = 0 are
                        ' accepted.
                        SQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil_Saida.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RTabela, SQL)
                        SQL = String.Empty

                        ' No matching ledger account: show the error and keep focus in the field.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_Contabil_Saida.Text = .Fields("DS_CONTA").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With

                    RTabela = Nothing
                ElseIf txt_Conta_Contabil_Saida.Text <> "" Then
                    ' The "_Saida" suffix lets the ledger-account search form fill this outgoing
                    ' field instead of the incoming one.
                    Variaveis.frm_Nome = Me.Name & "_Saida"
                    Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)

                    ' If the search leaves non-numeric text, the field, its label and its error
                    ' are cleared.
                    If IsNumeric(txt_Conta_Contabil_Saida.Text) = False Then
                        txt_Conta_Contabil_Saida.Text = ""
                        lbl_Conta_Contabil_Saida.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "", ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    lbl_Conta_Contabil_Saida.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            e.Cancel = True
            Fechar_Recordset(RTabela)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The same checking-account precondition as the Validating handler guards the search button.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Saida_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Contabil_Saida.Click
        Try
            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Corrente.Text = ""
            Else
                Variaveis.frm_Nome = Me.Name & "_Saida"
                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)

                ' After the search, the Validating handler is called directly to refresh the label
                ' and check the chosen code. It gets a fresh CancelEventArgs, so any Cancel it
                ' sets is discarded and focus is not held.
                Call txt_Conta_Contabil_Saida_Validating(sender, New System.ComponentModel.CancelEventArgs())
            End If
        Catch ex As Exception
            ' Exceptions from the search or the re-validation are reported here and not rethrown.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The incoming ledger account shares the outgoing field's focus hint style, with the same last
    ''' argument of 1 to ComFocus.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Entrada_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Contabil_Entrada.GotFocus
        Call ComFocus(Me, txt_Conta_Contabil_Entrada, "Código da Conta Contábil de Entrada.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_Entrada_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Conta_Contabil_Entrada.LostFocus
        Call SemFocus(Me, txt_Conta_Contabil_Entrada, 1)
    End Sub
    ''' <summary>
    ''' Same character filter as the outgoing ledger account field.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_Entrada.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' The search key opens the incoming account search, as clicking its button does.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_Entrada.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Conta_Contabil_Entrada_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
