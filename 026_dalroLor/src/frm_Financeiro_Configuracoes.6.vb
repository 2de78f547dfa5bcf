' Handles data entry for the finance settings fields of accounts payable (currency, settlement
' bank account, history, ledger account, monthly interest and penalty percentages) and for the
' automatic receivables history. Each code field follows the same path: GotFocus and LostFocus
' hand the box to ComFocus and SemFocus, KeyPress routes each key through a filter, KeyDown or a
' button opens a lookup form, and Validating queries the database through ConexaoBd.CnBanco to
' show the matching description in a label or block leaving the box. The lookup buttons share
' state through Variaveis.frm_Nome, which is set just before Centra_Pesquisa is called. The two
' percentage fields skip the database and defer to Formata_Campos.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Contas a Pagar"

#Region "Moeda Contas a Pagar"

    ''' <summary>
    ''' Runs when focus tries to leave the currency box; setting e.Cancel keeps focus there until a
    ''' code that exists is typed or the box is left non-numeric.
    ''' </summary>
    Private Sub txt_Moeda_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda_CP.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, no query runs and the label and error
            ' icon keep their earlier state; every Validating handler in this file opens with the
            ' same check.
            If txt_Moeda_CP.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' IsNumeric("") is False, so an empty box takes the Else branch: the label is cleared
            ' and focus may leave, which makes the field optional.
            If IsNumeric(txt_Moeda_CP.Text) = True Then

                ' The status text is set before DoEvents so the main form can repaint it before
                ' the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."

                Application.DoEvents()

                Dim Rst_Pesquisando As ADODB.Recordset = New Recordset

                Dim Sql_Validator As String

                With Rst_Pesquisando

                    .ActiveConnection = ConexaoBd.CnBanco

                    ' A client-side cursor is needed because the RecordCount test below depends on
                    ' it; ADO server-side forward-only cursors report -1 instead of a real count,
                    ' which would never match the zero test.
                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' Only DS_MOEDA is selected, and the typed text is placed directly into the WHERE
                ' clause as a number; for "3" the filter reads CD_MOEDA = 3.
                Sql_Validator = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda_CP.Text

                ' Abrir_RecordSet receives the method name and form name along with the recordset
                ' and the SQL string, and opens the query on the recordset prepared above.
                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisando, Sql_Validator)

                Sql_Validator = String.Empty

                ' Zero rows means the code is unknown: the error icon is set with a message and
                ' validation is cancelled. Otherwise the first row's description fills the label.
                If Rst_Pesquisando.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda_CP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling validation holds focus in the box, so the user must type a valid
                    ' code or one that IsNumeric rejects before moving on.
                    e.Cancel = True

                Else

                    lbl_Moeda_CP.Text = Rst_Pesquisando.Fields("DS_MOEDA").Value

                    ' On success the same helper is called with an empty message, the counterpart
                    ' of the message set in the failure branch.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Pesquisando.Close()

                Rst_Pesquisando = Nothing

            Else

                ' Non-numeric text is not an error here: the description label is emptied and
                ' validation is allowed to pass.
                lbl_Moeda_CP.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Any exception, including a failure while opening the query, is reported through
            ' Trata_Erros with the handler's name appended; e.Cancel stays unchanged, so focus is
            ' allowed to leave.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic lookup form for currencies.
    ''' </summary>
    Private Sub btn_Moeda_CP_Click(sender As Object, e As EventArgs) Handles btn_Moeda_CP.Click

        Try

            ' Variaveis.frm_Nome is shared state and must be assigned before Centra_Pesquisa runs;
            ' this button uses the suffix "_Moeda_CP".
            Variaveis.frm_Nome = Me.Name & "_Moeda_CP"

            ' The second argument names the form whose records frm_PesqPadrao lists, here
            ' "frm_Financeiro_Moedas".
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Conta Corrente Baixa Contas a Pagar"

    ''' <summary>
    ''' ComFocus receives this form, the box, a help text and a final numeric flag, here 0.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Baixa_CP.GotFocus

        ComFocus(Me, txt_Conta_Corrente_Baixa_CP, "Código da Conta Corrente Padrão Baixa do Contas a Pagar.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_Baixa_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Baixa_CP.LostFocus

        SemFocus(Me, txt_Conta_Corrente_Baixa_CP, 1)

    End Sub

    ''' <summary>
    ''' The key whose code equals Variaveis.Cd_Campo_Pesq acts like a click on the lookup button;
    ''' the KeyEventArgs is passed on as the EventArgs the click handler expects.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_CP_Baixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Baixa_CP.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Corrente_Baixa_CP_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Baixa_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Baixa_CP.KeyPress

        ' The typed character is replaced by the character whose code Numeros returns for the
        ' original key code, so what reaches the box depends entirely on Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the currency check, but the SQL is chosen by user and access settings before
    ''' the lookup runs.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Baixa_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Baixa_CP.Validating

        Try

            If txt_Conta_Corrente_Baixa_CP.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Baixa_CP.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Baixa."

                Application.DoEvents()

                Dim Rst_Pesquisando As ADODB.Recordset = New Recordset

                Dim Sql_Validator As String

                With Rst_Pesquisando

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' A Codigo_Usuario of 0 skips the access rules and uses the plain view query in
                ' the outer Else.
                If Codigo_Usuario <> 0 Then

                    ' With Usa_Controle_Conta_Corrente equal to 0, the account is checked only
                    ' against the view, filtered by branch (Codigo_Filial) and company
                    ' (Codigo_Empresa).
                    If Usa_Controle_Conta_Corrente = 0 Then

                        Sql_Validator = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa_CP.Text & ")" &
                                        " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        ' Access control is on, so the account must also appear in an access
                        ' table. A numeric Cod_Grupo_Usuario picks the group table; otherwise the
                        ' per-user table is used. For example, user 5 with an empty group value
                        ' fails IsNumeric("") and is checked by CD_CODUSUARIO = 5.
                        If IsNumeric(Cod_Grupo_Usuario) = True Then

                            ' Joins the account table to the group access table by
                            ' CD_CONTA_CORRENTE, so an account that exists but is not granted to
                            ' group CD_GRUPO returns zero rows and is rejected like an unknown
                            ' code.
                            Sql_Validator = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE" &
                                                " INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" &
                                                " WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa_CP.Text & ")" &
                                                " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                        Else

                            ' Same join against the per-user access table keyed by CD_CODUSUARIO;
                            ' branch and company must still match.
                            Sql_Validator = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE" &
                                            " INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE" &
                                            " WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa_CP.Text & ")" &
                                            " AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                        End If

                    End If

                Else

                    ' Identical to the query used when control is off. Every branch returns a
                    ' DS_CONTA_CORRENTE column, which the label assignment below relies on.
                    Sql_Validator = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Baixa_CP.Text & ")" &
                                        " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                End If

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisando, Sql_Validator)

                Sql_Validator = String.Empty

                ' Zero rows covers three cases at once: an unknown code, an account of another
                ' branch or company, and an account the user or group may not access.
                If Rst_Pesquisando.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa_CP, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Conta_Corrente_Baixa_CP.Text = Rst_Pesquisando.Fields("DS_CONTA_CORRENTE").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Pesquisando.Close()

                Rst_Pesquisando = Nothing

            Else

                lbl_Conta_Corrente_Baixa_CP.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the dedicated bank account lookup form.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Baixa_CP_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Baixa_CP.Click

        Try

            ' The suffix "_CP" is also used by the ledger account button below, so only the form
            ' passed to Centra_Pesquisa tells the two lookups apart.
            Variaveis.frm_Nome = Me.Name & "_CP"

            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Histórico Contas a Pagar"

    ''' <summary>
    ''' Help text and focus handling for the default payables history code; the KeyDown, KeyPress
    ''' and button handlers below mirror the bank account field.
    ''' </summary>
    Private Sub txt_Historico_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_CP.GotFocus

        ComFocus(Me, txt_Historico_CP, "Código do Histórico Padrão Baixa do Contas a Pagar.", 0)

    End Sub

    Private Sub txt_Historico_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_CP.LostFocus

        SemFocus(Me, txt_Historico_CP, 1)

    End Sub

    Private Sub txt_Historico_CP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_CP.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_CP_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_CP.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the payables history code against the ledger history table.
    ''' </summary>
    Private Sub txt_Historico_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_CP.Validating

        Try

            If txt_Historico_CP.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_CP.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."

                Application.DoEvents()

                Dim Rst_Pesquisando As ADODB.Recordset = New Recordset

                Dim Sql_Validator As String

                With Rst_Pesquisando

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' The added X_ATIVO = 1 filter rejects a history code that exists but is inactive,
                ' with the same "no record" message as a missing one.
                Sql_Validator = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_CP.Text & " AND X_ATIVO = 1"

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisando, Sql_Validator)

                Sql_Validator = String.Empty

                If Rst_Pesquisando.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Historico_CP.Text = Rst_Pesquisando.Fields("DS_HISTORICO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Pesquisando.Close()

                Rst_Pesquisando = Nothing

            Else

                lbl_Historico_CP.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic lookup form listing ledger histories.
    ''' </summary>
    Private Sub btn_Historico_CP_Click(sender As Object, e As EventArgs) Handles btn_Historico_CP.Click

        Try

            ' Uses the suffix "_Historicos_CP" in Variaveis.frm_Nome, which must be set before the
            ' lookup opens.
            Variaveis.frm_Nome = Me.Name & "_Historicos_CP"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Conta Contábil Baixa Contas a Pagar"

    ''' <summary>
    ''' This field passes 1 as the last ComFocus argument, while the other boxes in this file pass
    ''' 0.
    ''' </summary>
    Private Sub txt_Conta_CTB_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_CP.GotFocus

        ComFocus(Me, txt_Conta_CTB_CP, "Código da Conta Contábil Padrão Baixa do Contas a Pagar.", 1)

    End Sub

    Private Sub txt_Conta_CTB_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_CP.LostFocus

        SemFocus(Me, txt_Conta_CTB_CP, 1)

    End Sub

    Private Sub txt_Conta_CTB_CP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_CP.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_CTB_CP_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_CP.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the ledger account code for payables settlement.
    ''' </summary>
    Private Sub txt_Conta_CTB_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_CP.Validating

        Try

            If txt_Conta_CTB_CP.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_CP.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."

                Application.DoEvents()

                Dim Rst_Pesquisando As ADODB.Recordset = New Recordset

                Dim Sql_Validator As String

                With Rst_Pesquisando

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' Besides the code, the account must belong to Codigo_Empresa and have X_TIPO = 0;
                ' a matching code of another company or of a different X_TIPO gives zero rows and
                ' blocks focus.
                Sql_Validator = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_CP.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisando, Sql_Validator)

                Sql_Validator = String.Empty

                If Rst_Pesquisando.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_CP, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else

                    lbl_Conta_CTB_CP.Text = Rst_Pesquisando.Fields("DS_CONTA").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Pesquisando.Close()

                Rst_Pesquisando = Nothing

            Else

                lbl_Conta_CTB_CP.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_CP, String.Empty, ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the chart-of-accounts lookup form.
    ''' </summary>
    Private Sub btn_Conta_CTB_CP_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_CP.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_CP"

            ' An empty string is passed as the target form name, unlike the generic lookups, which
            ' name theirs.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, String.Empty, False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Taxa Juros/Multa Mensal Padrão Contas a Pagar"

    ''' <summary>
    ''' Default monthly interest percentage; unlike the code fields it has no lookup key or button.
    ''' </summary>
    Private Sub txt_PrJuros_Mensal_GotFocus(sender As Object, e As EventArgs) Handles txt_PrJuros_Mensal.GotFocus

        ComFocus(Me, txt_PrJuros_Mensal, "Percentual Padrão de Juros Mensal.", 0)

    End Sub

    Private Sub txt_PrJuros_Mensal_LostFocus(sender As Object, e As EventArgs) Handles txt_PrJuros_Mensal.LostFocus

        SemFocus(Me, txt_PrJuros_Mensal, 1)

    End Sub

    Private Sub txt_PrJuros_Mensal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrJuros_Mensal.KeyPress

        ' NumerosD gets the key code and the current text of the active control, which here is the
        ' box being typed in, so its result can depend on what was already entered.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' No database check: after the txt_DescCampo guard the handler only calls Formata_Campos and
    ''' never sets e.Cancel, so focus always leaves.
    ''' </summary>
    Private Sub txt_PrJuros_Mensal_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrJuros_Mensal.Validating

        Try

            If txt_PrJuros_Mensal.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Formata_Campos takes no arguments, so which fields it reformats is decided inside
            ' it, not by this handler.
            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_PrMulta_Mensal_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMulta_Mensal.GotFocus

        ComFocus(Me, txt_PrMulta_Mensal, "Percentual Padrão de Multa.", 0)

    End Sub

    Private Sub txt_PrMulta_Mensal_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMulta_Mensal.LostFocus

        SemFocus(Me, txt_PrMulta_Mensal, 1)

    End Sub

    Private Sub txt_PrMulta_Mensal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMulta_Mensal.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' Same handling as the interest field, applied to the default penalty percentage.
    ''' </summary>
    Private Sub txt_PrMulta_Mensal_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMulta_Mensal.Validating

        Try

            If txt_PrMulta_Mensal.Text = Variaveis.txt_DescCampo Then Exit Sub

            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

#Region "Histórico Contas a Receber Automático"

    ''' <summary>
    ''' Fields for the history code used for automatic receivables; the handlers repeat the payables
    ''' history pattern.
    ''' </summary>
    Private Sub txt_Historico_CR_Automatico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_CR_Automatico.GotFocus

        ComFocus(Me, txt_Historico_CR_Automatico, "Código do Histórico Contas a Receber Automático.", 0)

    End Sub

    Private Sub txt_Historico_CR_Automatico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_CR_Automatico.LostFocus

        SemFocus(Me, txt_Historico_CR_Automatico, 1)

    End Sub

    Private Sub txt_Historico_CR_Automatico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_CR_Automatico.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Historico_CR_Automatico_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_CR_Automatico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_CR_Automatico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Uses the same active-history query as the payables history, but writes to this field's own
    ''' label and error icon.
    ''' </summary>
    Private Sub txt_Historico_CR_Automatico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_CR_Automatico.Validating

        Try

            If txt_Historico_CR_Automatico.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_CR_Automatico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico."

                Application.DoEvents()

                Dim Rst_Pesquisando As ADODB.Recordset = New Recordset

                Dim Sql_Validator As String

                With Rst_Pesquisando

                    .ActiveConnection = ConexaoBd.CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' For "12" the filter reads CD_HISTORICO = 12 AND X_ATIVO = 1, so only an active
                ' history fills lbl_Historico_CR_Automatico.
                Sql_Validator = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_CR_Automatico.Text & " AND X_ATIVO = 1"

                Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Pesquisando, Sql_Validator)

                Sql_Validator = String.Empty

                If Rst_Pesquisando.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CR_Automatico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' As in the other code fields, an unknown or inactive code keeps focus in the
                    ' box until it is corrected or cleared.
                    e.Cancel = True

                Else

                    lbl_Historico_CR_Automatico.Text = Rst_Pesquisando.Fields("DS_HISTORICO").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CR_Automatico, String.Empty, ErrorIconAlignment.MiddleLeft)

                End If

                Rst_Pesquisando.Close()

                Rst_Pesquisando = Nothing

            Else

                lbl_Historico_CR_Automatico.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_CR_Automatico, String.Empty, ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
