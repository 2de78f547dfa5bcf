' Handles the per-field behaviour of the PDV printer form: focus hints, filtered typing, keyboard
' shortcuts to search forms, and checking typed codes against the database. Each code box follows
' the same cycle: GotFocus and LostFocus hand the box to ComFocus and SemFocus, KeyPress passes
' characters through Numeros, KeyDown with the Cd_Campo_Pesq key runs the matching search button,
' and Validating looks the code up to fill the paired label or flag an error. Search buttons write
' Variaveis.frm_Nome before opening a search form, so that value is in place when the search form
' opens. Lookups share the connection in ConexaoBd.CnBanco and report progress and errors through
' frm_Principal.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the lot search form after writing this form's name to Variaveis.frm_Nome, with no
    ''' field suffix, unlike the field-specific buttons below.
    ''' </summary>
    Private Sub btn_Lote_Click(sender As System.Object, e As System.EventArgs) Handles btn_Lote.Click

        Try
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLotes, "", False, False)
        Catch ex As Exception
            ' Errors go to Trata_Erros with the exception text plus the running method's name,
            ' read by reflection, so the report shows which handler failed; each Try block in this
            ' form ends with this same pattern.
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Adiantamento_TEF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Adiantamento_TEF.GotFocus
        ' On entry ComFocus receives this box and its hint text; SemFocus receives the box again
        ' when focus leaves.
        Call ComFocus(Me, txt_Conta_Corrente_Adiantamento_TEF, "Código da Conta Corrente de Sangria/Saídas PDV.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Adiantamento_TEF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Adiantamento_TEF.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Adiantamento_TEF, 1)
    End Sub

    Private Sub txt_Conta_Corrente_Adiantamento_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Adiantamento_TEF.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same search as clicking the account
            ' button, so the search opens without using the mouse.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Adiantamento_TEF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Adiantamento_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Adiantamento_TEF.KeyPress
        ' Replaces the typed character with the one Numeros returns for its character code, so
        ' what the box accepts is decided by Numeros; the other code boxes' KeyPress handlers use
        ' the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the typed account code against TBL_FINANCEIRO_CONTA_CORRENTE, accepting only accounts
    ''' with X_TRANSITORIA = 1; a match fills the description label and clears the error icon, a
    ''' miss shows the icon and cancels so focus stays in the box.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Adiantamento_TEF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Adiantamento_TEF.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo no lookup is made and the event is not
            ' cancelled.
            If txt_Conta_Corrente_Adiantamento_TEF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' The code text is spliced into the SQL as a bare number, so the query only runs when
            ' IsNumeric accepts the text.
            If IsNumeric(txt_Conta_Corrente_Adiantamento_TEF.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Sangria PDV."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' holds the UI thread.
                Application.DoEvents()

                Dim RsRs As New ADODB.Recordset
                Dim SQL As String
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count; a
                    ' server-side forward-only cursor can report -1, and the zero test below would
                    ' then no longer detect a miss.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_CONTA_CORRENTE " & _
                      "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE " & _
                      "WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Adiantamento_TEF.Text & " " & _
                        "AND (X_TRANSITORIA = 1)"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                ' Example: typing 15 runs WHERE CD_CONTA_CORRENTE = 15 AND (X_TRANSITORIA = 1); if
                ' account 15 exists but is not transitory, no row returns, the error icon appears
                ' and e.Cancel keeps focus in the box.
                If RsRs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Adiantamento_TEF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' If several rows matched, the description shown comes from the first one.
                    lbl_Conta_Corrente_Adiantamento_TEF.Text = RsRs.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Adiantamento_TEF, "", ErrorIconAlignment.MiddleLeft)
                End If
                RsRs.Close()
                RsRs = Nothing
            Else
                ' Non-numeric text, including an empty box, clears the description and any error
                ' icon without cancelling, so the field can be left blank.
                lbl_Conta_Corrente_Adiantamento_TEF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Adiantamento_TEF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Adiantamento_TEF_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Adiantamento_TEF.Click
        Try
            ' The suffix tells which field launched the account search; the Recebimento TEF button
            ' opens the same frm_PesqFinanceiro_Conta_Corrente form with a different suffix.
            Variaveis.frm_Nome = Name & "_Conta_Corrente_Adiantamento_TEF"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    ''' <summary>
    ''' Shared by txt_Codigo and txtCodigoNacionalECF, applying the same Numeros filter to both
    ''' boxes.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress, txtCodigoNacionalECF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed printer code: an existing CD_IMPRESSORA is stored in Codigo_Pesquisado
    ''' and Localizar is called; an unknown code warns that the box is only for searching, empties
    ''' it and calls Novo(0). It never sets e.Cancel, so focus can always leave the box.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text makes no query and leaves the record on screen as it was; only the
            ' status text is reset below.
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim RsRs As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim SQL As String
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT CD_IMPRESSORA " & _
                    "FROM DBO.TBL_PDV_IMPRESSORAS " & _
                   "WHERE (CD_IMPRESSORA = " & txt_Codigo.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                If RsRs.RecordCount > 0 Then
                    ' Codigo_Pesquisado is written before Localizar is called, so the found code
                    ' is already set when Localizar runs.
                    Codigo_Pesquisado = RsRs.Fields("CD_IMPRESSORA").Value
                    Call Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbCrLf & _
                           "O Código Digitado é Utilizado Apenas para Pesquisa.", _
                           MsgBoxStyle.Exclamation, _
                           My.Application.Info.Title)
                    ' Focus moves to the printer name box only when it is enabled, since a
                    ' disabled control cannot take focus.
                    If txt_Impressora.Enabled = True Then
                        txt_Impressora.Focus()
                    End If
                    txt_Codigo.Text = ""
                    Call Novo(0)
                End If
                RsRs.Close()
                RsRs = Nothing
            End If

            ' Reached after both numeric and non-numeric input, but not when the early exit on
            ' txt_DescCampo is taken.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_Padrao_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.GotFocus
        Call ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NF.LostFocus
        Call SemFocus(Me, txt_Serie_Padrao_NF, 1)
    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the NF series search, just as the button beside this box does.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Serie_Padrao_NF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the series code against TBL_EMPRESAS_FILIAIS_SERIE_NOTAS, limited to the current
    ''' Codigo_Empresa and Codigo_Filial, species 'NFCE' and active rows only.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating
        Try
            If txt_Serie_Padrao_NF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric((txt_Serie_Padrao_NF.Text)) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim RsRs As New ADODB.Recordset
                Dim SQL As String = ""
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Example: code 2 with Codigo_Filial 3 and Codigo_Empresa 1 matches only an active
                ' NFCE series 2 of branch 3 in company 1; a series 2 kept for SAT, for another
                ' branch or marked inactive is rejected.
                SQL = "SELECT DS_SERIE " & _
                    "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                    "WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & " " & _
                        "AND CD_FILIAL = " & Codigo_Filial & " " & _
                        "AND CD_EMPRESA = " & Codigo_Empresa & " " & _
                        "AND DS_ESPECIE_NF = 'NFCE' " & _
                        "AND X_ATIVO = 1"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                If RsRs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' As with the accounts, the first matching row supplies the label text.
                    lbl_Serie_Padrao_NF.Text = RsRs.Fields("DS_SERIE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                End If
                RsRs.Close()
                RsRs = Nothing
            Else
                lbl_Serie_Padrao_NF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Serie_Padrao_SAT_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_SAT.GotFocus
        Call ComFocus(Me, txt_Serie_Padrao_SAT, "Código Série Padrão SAT.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_SAT_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_SAT.LostFocus
        Call SemFocus(Me, txt_Serie_Padrao_SAT, 1)
    End Sub

    Private Sub txt_Serie_Padrao_SAT_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Serie_Padrao_SAT.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key routes to the SAT series search button handler.
    ''' </summary>
    Private Sub txt_Serie_Padrao_SAT_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_SAT.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Serie_Padrao_SAT_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the NF series check but filters on species 'SAT' and the company only, with no
    ''' CD_FILIAL condition, so an active SAT series of the company is accepted whatever branch it
    ''' belongs to.
    ''' </summary>
    Private Sub txt_Serie_Padrao_SAT_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_SAT.Validating
        Try
            If txt_Serie_Padrao_SAT.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric((txt_Serie_Padrao_SAT.Text)) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão SAT."
                Application.DoEvents()

                Dim RsRs As New ADODB.Recordset
                Dim SQL As String = ""
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_SERIE " & _
                    "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                    "WHERE CD_SERIE = " & txt_Serie_Padrao_SAT.Text & " " & _
                        "AND CD_EMPRESA = " & Codigo_Empresa & " " & _
                        "AND DS_ESPECIE_NF = 'SAT' " & _
                        "AND X_ATIVO = 1"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                If RsRs.RecordCount = 0 Then
                    ' Unlike the other lookups here, a miss also clears the description label, so
                    ' no description from an earlier valid code stays beside the rejected one.
                    lbl_Serie_Padrao_SAT.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_SAT, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Serie_Padrao_SAT.Text = RsRs.Fields("DS_SERIE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_SAT, "", ErrorIconAlignment.MiddleLeft)
                End If
                RsRs.Close()
                RsRs = Nothing
            Else
                ' Non-numeric text is wiped from the box itself as well, which the other lookups
                ' in this form do not do.
                txt_Serie_Padrao_SAT.Text = ""
                lbl_Serie_Padrao_SAT.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_SAT, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Serie_Padrao_NF_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NF.Click
        Try
            Variaveis.frm_Nome = Name & "_Serie_Padrao_NF"
            ' Passes the form name 'frm_Filial_Serie_NF' as the second argument of
            ' Centra_Pesquisa, where the account searches pass an empty string.
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Recebimento_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Recebimento_TEF.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente_Recebimento_TEF, "Código da Conta Corrente Recebimento TEF.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_Recebimento_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Recebimento_TEF.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Recebimento_TEF, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the receipt account search through the same handler as its button.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Recebimento_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Recebimento_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Recebimento_TEF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Recebimento_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Recebimento_TEF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rule as the Adiantamento TEF account: only accounts with X_TRANSITORIA = 1 are
    ''' accepted, and a miss cancels validation while keeping the old label text.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Recebimento_TEF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Recebimento_TEF.Validating
        Try
            If txt_Conta_Corrente_Recebimento_TEF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Corrente_Recebimento_TEF.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Recebimento TEF."
                Application.DoEvents()

                Dim RsRs As New ADODB.Recordset
                Dim SQL As String
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_CONTA_CORRENTE " & _
                      "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE " & _
                      "WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Recebimento_TEF.Text & " " & _
                        "AND (X_TRANSITORIA = 1)"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                If RsRs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Recebimento_TEF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente_Recebimento_TEF.Text = RsRs.Fields("DS_CONTA_CORRENTE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
                End If
                RsRs.Close()
                RsRs = Nothing
            Else
                lbl_Conta_Corrente_Recebimento_TEF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Corrente_Recebimento_TEF_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Recebimento_TEF.Click
        Try
            ' This suffix separates the receipt account from the Adiantamento TEF account, which
            ' opens the same search form.
            Variaveis.frm_Nome = Name & "_Conta_Corrente_Recebimento_TEF"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Recebimento_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Recebimento_TEF.GotFocus
        Call ComFocus(Me, txt_Historico_Recebimento_TEF, "Código do Histórico de Recebimentos TEF.", 0)
    End Sub

    Private Sub txt_Historico_Recebimento_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Recebimento_TEF.LostFocus
        Call SemFocus(Me, txt_Historico_Recebimento_TEF, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the accounting history search through the button handler below.
    ''' </summary>
    Private Sub txt_Historico_Recebimento_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Recebimento_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Historico_Recebimento_TEF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Historico_Recebimento_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Recebimento_TEF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the history code against TBL_CONTABIL_HISTORICO, accepting only active histories
    ''' (X_ATIVO = 1); a miss shows the error icon and keeps focus in the box.
    ''' </summary>
    Private Sub txt_Historico_Recebimento_TEF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_Recebimento_TEF.Validating
        Try
            If txt_Historico_Recebimento_TEF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Historico_Recebimento_TEF.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Recebimento TEF."
                Application.DoEvents()

                Dim RsRs As New ADODB.Recordset
                Dim SQL As String
                With RsRs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_HISTORICO " & _
                      "FROM DBO.TBL_CONTABIL_HISTORICO " & _
                      "WHERE CD_HISTORICO = " & txt_Historico_Recebimento_TEF.Text & " " & _
                        "AND X_ATIVO = 1"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsRs, SQL)
                SQL = ""
                If RsRs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimento_TEF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico_Recebimento_TEF.Text = RsRs.Fields("DS_HISTORICO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
                End If
                RsRs.Close()
                RsRs = Nothing
            Else
                lbl_Historico_Recebimento_TEF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Recebimento_TEF_Click(sender As Object, e As EventArgs) Handles btn_Historico_Recebimento_TEF.Click
        Try
            ' frm_PesqPadrao receives 'frm_Contabil_Historicos' as its second argument, and the
            ' frm_Nome suffix marks this field as the one that asked for the search.
            Variaveis.frm_Nome = Name & "_Historico_Recebimento_TEF_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
              "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Recebimento_TEF.GotFocus
        ' Like the other code boxes, entry hands this box and its hint to ComFocus, and leaving
        ' hands it to SemFocus.
        Call ComFocus(Me, txt_Conta_CTB_Recebimento_TEF, "Código da Conta Contábil de Recebimentos TEF.", 0)
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Recebimento_TEF.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_Recebimento_TEF, 1)
    End Sub

End Class
