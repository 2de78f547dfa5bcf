' Drives the lookup fields and helper buttons of a financial report form: the carteira, parcela
' carteira, service and entity-group code boxes, and the juros and multa percentage boxes. Each
' code box goes through the same cycle. GotFocus and LostFocus pass the box to ComFocus and
' SemFocus, KeyPress filters the typed key, and the search key in KeyDown or the side button sets
' the shared frm_Nome before Centra_Pesquisa opens a search form. Validating then turns a numeric
' code into a description with a query on the shared connection CnBanco; a code with no row shows
' an error icon and cancels validation. btn_Informacao_Click maps the chosen report name to the
' table names given to Informacao_Tabelas, and handlers wrapped in Try report exceptions through
' Trata_Erros with their own name.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the description of the typed carteira code into lbl_Carteira. Empty text clears the
    ''' label and icon and exits, and non-numeric text clears them without a query. Only a numeric
    ''' code reaches the database. A code with no row cancels validation, so WinForms keeps focus in
    ''' the box until a found code is typed or the box is emptied.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is left alone: no query runs, and the label and error
            ' icon keep their current state.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' Lets the status bar repaint the waiting message before the query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count checked
                    ' below. A server-side forward-only cursor in ADO reports -1 instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String
                ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira builds the
                ' query from the code and two False flags. Otherwise the plain query keeps only
                ' active carteiras (X_ATIVO = 1), so an inactive code counts as not found. Either
                ' query must return a DS_CARTEIRA column, because it is read below.
                If validarFiliaisCarteiraPagamento Then
                    SQL = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    ' For text 12 the query ends in WHERE CD_CARTEIRA = 12 AND (X_ATIVO = 1). The
                    ' code text goes into the SQL unquoted, which relies on the IsNumeric check
                    ' above.
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = vbNullString

                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling Validating holds focus in txt_Carteira. The label is not cleared
                    ' here, so it can still show the description of an earlier valid code.
                    e.Cancel = True
                Else
                    ' Only the first row is read. A NULL DS_CARTEIRA cannot convert to the label's
                    ' String text, so it raises an exception that the Catch reports.
                    lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' After any exception e.Cancel is still False, so focus can leave the box even though
            ' no description was loaded.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' Sets frm_Nome to the first 18 characters of the form name plus _Carteira. For a form
            ' named frm_Rel_Financeiro, which is exactly 18 characters long, it becomes
            ' frm_Rel_Financeiro_Carteira. This suffix is the only difference from the parcela
            ' button, which opens the same frm_Carteira search.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Parcela_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira_Parcela.GotFocus
        Call ComFocus(Me, txt_Carteira_Parcela, "Código da Carteira da Parcela.", 1)
    End Sub
    Private Sub txt_Carteira_Parcela_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira_Parcela.LostFocus
        Call SemFocus(Me, txt_Carteira_Parcela, 1)
    End Sub
    Private Sub txt_Carteira_Parcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_Parcela.KeyPress
        ' Numeros receives the typed character's code, and its result, turned back into a
        ' character, replaces the key. Numeros alone therefore decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_Parcela_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira_Parcela.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq opens the same search as the side button by calling
            ' its click handler directly. The KeyEventArgs is passed on as plain EventArgs.
            If (e.KeyCode = Cd_Campo_Pesq) Then
                Call btn_Carteira_Parcela_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as txt_Carteira_Validating, but for the parcela carteira, and fills
    ''' lbl_Carteira_Parcela.
    ''' </summary>
    Private Sub txt_Carteira_Parcela_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Parcela.Validating
        Try

            If txt_Carteira_Parcela.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira_Parcela.Text = ""
                Exit Sub
            End If

            If txt_Carteira_Parcela.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira_Parcela.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Unlike the carteira field, this query does not branch on
                ' validarFiliaisCarteiraPagamento and has no X_ATIVO filter, so any existing
                ' carteira code is accepted here, active or not. Text 7 yields WHERE CD_CARTEIRA =
                ' 7.
                Dim SQL As String = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira_Parcela.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = vbNullString

                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Focus stays in the box until a found code is entered or the box is emptied.
                    e.Cancel = True
                Else
                    lbl_Carteira_Parcela.Text = rs.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing
            Else
                lbl_Carteira_Parcela.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Parcela_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira_Parcela.Click
        Try
            ' With a form named frm_Rel_Financeiro, this sets frm_Nome to
            ' frm_Rel_Financeiro_Carteira_Parcela before the same frm_Carteira search opens.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Carteira_Parcela"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.GotFocus
        Call ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub
    Private Sub txt_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.LostFocus
        Call SemFocus(Me, txt_Servico, 1)
    End Sub
    Private Sub txt_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' There is no separate empty-text check. Empty text fails IsNumeric and falls to the Else
    ''' branch, which clears lbl_Servico and the icon, the same outcome as the explicit check in the
    ''' carteira fields.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        Try
            If txt_Servico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only materials flagged as services (X_SERVICO = 1) are found. DS_MATERIAL is
                ' aliased to DS_SERVICO, which is the name read below.
                Dim SQL As String = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, VL_VENDA FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = " & txt_Servico.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = vbNullString


                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' A missing service code holds focus in txt_Servico and leaves lbl_Servico as
                    ' it was.
                    e.Cancel = True
                Else
                    lbl_Servico.Text = rs.Fields("DS_SERVICO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing
            Else
                ' As in the other fields, this branch clears the label and the error icon.
                lbl_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Servico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            If (e.KeyCode = Cd_Campo_Pesq) Then
                ' The search key opens the service search through btn_Produto_Click, which is the
                ' handler bound to btn_Servico.
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As System.EventArgs) Handles btn_Servico.Click
        Try
            ' No suffix is added here, so frm_Nome is just the first 18 characters of the form
            ' name, frm_Rel_Financeiro for this form. The search opens frm_PesqServicos on
            ' frm_Servicos rather than the generic frm_PesqPadrao.
            frm_Nome = Mid(Me.Name, 1, 18)
            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub
    Private Sub txt_Grupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            If (e.KeyCode = Cd_Campo_Pesq) Then
                Call btn_Grupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Letras receives the character itself plus a False flag, not a numeric code as Numeros
        ' does, and its result replaces the key. Only text that passes IsNumeric in Validating is
        ' looked up.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Grupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub
    ''' <summary>
    ''' Looks up DS_GRUPO in TBL_ENTIDADES_GRUPO for a numeric code. As with txt_Servico, empty or
    ''' non-numeric text falls to the Else branch and clears lbl_Grupo and the icon, and a code with
    ''' no row cancels validation.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try

            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = vbNullString

                If rs.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Grupo.Text = rs.Fields("DS_GRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing
            Else
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grupo_Click(sender As Object, e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' For a form named frm_Rel_Financeiro, frm_Nome becomes frm_Rel_Financeiro_Grupos
            ' before the generic search opens on frm_Entidades_Grupos.
            frm_Nome = Mid(Me.Name, 1, 18) & "_Grupos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Matches cmb_Relatorio.Text exactly against each report name, so spelling, accents
            ' and case must equal the combo's item text, for example the capital L in FLuxo de
            ' Caixa Posições. A name with no matching Case does nothing.
            Select Case cmb_Relatorio.Text
                Case "Contas a Receber"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_ARECEBER", "SRE_FINANCEIRO_TITULOS_ARECEBER")
                Case "Contas a Receber - Juros"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_ARECEBER", "SRE_FINANCEIRO_TITULOS_ARECEBER")
                ' Two report names share one case here. The juros variant below passes the same
                ' two table names through a case of its own.
                Case "Contas a Pagar", "Contas a Pagar - Moeda"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_APAGAR", "SRE_FINANCEIRO_TITULOS_APAGAR")
                Case "Contas a Pagar - Juros"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_APAGAR", "SRE_FINANCEIRO_TITULOS_APAGAR")
                Case "Extrato Conta Corrente"
                    ' The names are joined into one string, each after a line break and a tab, so
                    ' a report built on many objects still passes them as a single argument.
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE", "SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR")
                Case "Fluxo de Caixa Previsto"
                    ' Here the first argument also holds two names joined the same way.
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO" & vbCrLf & vbTab &
                                            "TMP_FINANCEIRO_FLUXO_CAIXA_SALDOS_CONTAS_CORRENTES", "_SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_PROJECOES" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_TITULOS_ARECEBER")
                Case "Pagamentos"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_RECEBIMENTOS", "SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR ")
                Case "Recebimentos"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_RECEBIMENTOS", "SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS" & vbCrLf & vbTab &
                                            "SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER ")
                Case "Projeções"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_PROJECOES", "SRE_FINANCEIRO_RECEBIMENTOS_PROJECOES")
                Case "FLuxo de Caixa Posições"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO", "TMP_SALDO_CONTA_CORRENTE")
                Case "Cheques Emitidos"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CHEQUES_EMITIDOS", "SRE_FINANCEIRO_CHEQUES_EMITIDOS")
                Case "Cheques Recebidos"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CHEQUES_RECEBIDOS", "SRE_FINANCEIRO_CHEQUES_RECEBIDOS")
                Case "Contas a Receber - Posição"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO", "TMP_FINANCEIRO_CONTAS_ARECEBER_POSICAO")
                Case "Contas a Pagar - Posição"
                    Call Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO", "TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO")
                Case "Adiantamentos"
                    Call Informacao_Tabelas(Me, " TMP_ENTIDADES_ADIANTAMENTOS", " SRE_TMP_ENTIDADES_ADIANTAMENTOS")
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pr_Juros_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Pr_Juros.GotFocus
        Call ComFocus(Me, txt_Pr_Juros, "Informa o Percentual do Juro.", 0)
    End Sub
    Private Sub txt_Pr_Juros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pr_Juros.KeyPress
        ' NumerosD receives both the key code and the box's current text (Me.ActiveControl is this
        ' box while it has focus), so its decision can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Pr_Juros_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Pr_Juros.LostFocus
        Call SemFocus(Me, txt_Pr_Juros, 1)
    End Sub
    Private Sub txt_Pr_Juros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Pr_Juros.Validating
        Try
            ' Text equal to txt_DescCampo skips both the check and Formata_Campos.
            If txt_Pr_Juros.Text = txt_DescCampo Then Exit Sub

            ' Text is compared with a number, so it is converted at runtime. Empty text skips the
            ' comparison. Other text that is not a number throws and lands in Catch, which skips
            ' Formata_Campos. A value of zero or below leaves any error icon already shown.
            If txt_Pr_Juros.Text <> "" AndAlso txt_Pr_Juros.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Pr_Juros, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Formata_Campos runs whenever the check did not throw, including for empty text and
            ' for zero or negative values.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pr_Multa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Pr_Multa.GotFocus
        Call ComFocus(Me, txt_Pr_Multa, "Informa o Percentual da Multa.", 0)
    End Sub
    Private Sub txt_Pr_Multa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pr_Multa.KeyPress
        ' Uses the same filter as the juros box: NumerosD sees the key code and the current text
        ' of the focused box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Pr_Multa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Pr_Multa.LostFocus
        Call SemFocus(Me, txt_Pr_Multa, 1)
    End Sub
End Class
