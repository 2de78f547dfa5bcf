' Event handlers for a form that records receivable titles. They handle closing with unsaved
' edits, filter and convert keystrokes in the value fields, and check accounting-account and
' seller codes against the database. They also open the installment, cost and document-import
' forms for the current record. Each lookup builds SQL from the typed code and opens a client-side
' ADODB recordset through Abrir_RecordSet. It then either shows the description in the matching
' label or sets an error on frm_Principal.ErrorProvider, a provider shared with the rest of the
' program. The detail forms need a numeric lbl_Cod, so Gravar(0) is called first whenever the code
' is still missing.
Imports ADODB
Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs its checks only when the permission row has X_Alterar set. Any exception goes to
    ''' Trata_Erros, and in that case the close is not cancelled here.
    ''' </summary>
    Private Sub frm_Financeiro_Titulos_AReceber_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' The save prompt appears only while btn_Editar is disabled.
                If btn_Editar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) adds up to 3, the value of
                    ' YesNoCancel. The dialog therefore shows Yes/No/Cancel, and DefaultButton3
                    ' makes Cancel the default.
                    Select Case MsgBox(Me.Text & " " & "não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes calls Gravar(0) and then falls through to the error check, which
                            ' can still block the close.
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' No drops the pending error icons. It disposes the form only when the
                            ' MDI parent is closing.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Call Me.Dispose()
                    End Select
                End If
                ' Runs after both Yes and No. The close is cancelled whenever
                ' Verifica_ErrorProvider returns True for this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTitulo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.GotFocus
        ComFocus(Me, Me.txt_VlTitulo, "Valor do Título.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo.KeyPress

        ' Titles flagged by X_Nota_Faturamento reject typing with a warning.
        If X_Nota_Faturamento = True Then
            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Venda!" & vbCrLf & "Impossível Alterar as Informações do Campo Atual.", vbExclamation, My.Application.Info.Title)
            e.Handled = True
        End If

        ' NumerosD gets the character code and the active control's current text, and its returned
        ' code replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        ' Set on every keypress in this field.
        X_Alterou_Valores = True
    End Sub

    Private Sub txt_VlTitulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.LostFocus
        SemFocus(Me, Me.txt_VlTitulo, 1)
    End Sub

    Private Sub txt_VlTitulo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo.Validating
        Try
            ' Formata_Campos runs before the check. CDbl throws on non-numeric text, and that
            ' exception is sent to Trata_Erros.
            Formata_Campos()
            ' The error icon is cleared only for a value above zero. A zero or negative value
            ' leaves any earlier error in place.
            If CDbl(Me.txt_VlTitulo.Text) > 0 Then Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlTitulo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTitulo_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo_Moeda.GotFocus
        ComFocus(Me, Me.txt_VlTitulo_Moeda, "Valor do Título em Moeda.", 0)
    End Sub

    Private Sub txt_VlTitulo_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo_Moeda.KeyPress

        ' Same invoice-generated lock as the local value field, though this field does not set
        ' X_Alterou_Valores.
        If X_Nota_Faturamento = True Then
            MsgBox("Lançamento Gerado Automático Através de Emissão de Nota Fiscal de Venda!" & vbCrLf & "Impossível Alterar as Informações do Campo Atual.", vbExclamation, My.Application.Info.Title)
            e.Handled = True
        End If

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo_Moeda.LostFocus
        SemFocus(Me, Me.txt_VlTitulo_Moeda, 1)
    End Sub

    Private Sub txt_VlTitulo_Moeda_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo_Moeda.Validating
        Try
            ' Skips the conversion when the text equals txt_DescCampo.
            If Me.txt_VlTitulo_Moeda.Text = txt_DescCampo Then Exit Sub

            ' The local value is the currency amount times the rate. For example, 100 in currency
            ' at a rate of 5.25 puts 525 into txt_VlTitulo. Non-numeric text leaves txt_VlTitulo
            ' unchanged, and a non-numeric rate makes CDbl throw into the catch.
            If IsNumeric(Me.txt_VlTitulo_Moeda.Text) = True Then Me.txt_VlTitulo.Text = CDbl(Me.txt_VlTitulo_Moeda.Text) * CDbl(Me.txt_VlCotacao.Text)
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click
        Try
            ' A record without a numeric code is saved first. If lbl_Cod is still not numeric
            ' afterwards, nothing opens.
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
            End If

            ' The installment form opens first. Codigo_Pesquisado then takes the record's code,
            ' and Localizar and ContabilizarLancamento run in that order.
            Centra_Detalhamento(frm_Financeiro_Titulos_AReceber_Parcelas, 0)
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Call Localizar()
            Call ContabilizarLancamento()

            ' A CancelEventArgs is passed because it derives from EventArgs. btn_Custos_Click
            ' ignores the argument anyway.
            Dim X As New System.ComponentModel.CancelEventArgs
            ' The costs form opens automatically only when btn_Custos is enabled and
            ' X_Detalhar_Custos_Automatico is True.
            If btn_Custos.Enabled = True AndAlso X_Detalhar_Custos_Automatico = True Then
                btn_Custos_Click(Me, X)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Credito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.GotFocus
        ComFocus(Me, Me.txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)
    End Sub

    Private Sub txt_Conta_Credito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.LostFocus
        SemFocus(Me, Me.txt_Conta_Credito, 1)
    End Sub

    Private Sub txt_Conta_Credito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Credito.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq acts like the search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Credito_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Conta_Credito_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating
        Try
            ' A non-empty code equal to the debit account is rejected. Because e.Cancel is not
            ' set, focus can still leave the field with the error showing.
            If Me.txt_Conta_Credito.Text <> "" AndAlso Me.txt_Conta_Credito.Text.Equals(Me.txt_Conta_Debito.Text) = True Then
                Me.lbl_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "Conta Contábil já informada a Débito", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears an earlier error before the new lookup decides the final state.
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If IsNumeric(Me.txt_Conta_Credito.Text) = True Then
                Dim TbConta_Credito As Recordset
                Dim Sb_Sql As String

                ' DoEvents lets the status text repaint before the query blocks the interface.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Crédito."
                Application.DoEvents()

                TbConta_Credito = New ADODB.Recordset
                With TbConta_Credito
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' check below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only active accounts (X_ATIVO = 1) of the current company with X_TIPO = 0
                    ' match. The typed code is concatenated directly, so only numeric text ever
                    ' reaches this point.
                    Sb_Sql = "SELECT DS_CONTA " & _
                                "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                "WHERE CD_CONTA = " & Me.txt_Conta_Credito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                "(X_TIPO = 0) AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConta_Credito, Sb_Sql)
                    Sb_Sql = String.Empty

                    ' When no row matches, the error is shown and validation is cancelled, which
                    ' keeps focus in the field.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Conta_Credito.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbConta_Credito = Nothing
            ElseIf Me.txt_Conta_Credito.Text <> "" Then
                frm_Nome = Me.Name & "_Credito"
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                ' If the search does not leave a numeric code, the field, the label and the error
                ' are all cleared.
                If IsNumeric(Me.txt_Conta_Credito.Text) = False Then
                    Me.txt_Conta_Credito.Text = ""
                    Me.lbl_Conta_Credito.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty field clears the description and the error without querying.
                Me.lbl_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Credito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.GotFocus
        ComFocus(Me, Me.txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
    End Sub

    Private Sub txt_Conta_Debito_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.LostFocus
        SemFocus(Me, Me.txt_Conta_Debito, 1)
    End Sub

    Private Sub txt_Conta_Debito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Debito.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Debito_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Debito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Conta_Debito_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating
        Try
            ' Mirrors the credit-account validation, with the roles of the two fields swapped.
            If Me.txt_Conta_Debito.Text <> "" AndAlso Me.txt_Conta_Debito.Text.Equals(Me.txt_Conta_Credito.Text) = True Then
                Me.lbl_Conta_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "Conta Contábil já informada a Crédito", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Numeric codes are looked up with the same filters as the credit account: company,
            ' X_TIPO = 0 and active.
            If IsNumeric(Me.txt_Conta_Debito.Text) = True Then
                Dim TbConta_Debito As Recordset
                Dim Sb_Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Débito."
                Application.DoEvents()
                TbConta_Debito = New ADODB.Recordset
                With TbConta_Debito
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sb_Sql = "SELECT DS_CONTA " & _
                                "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                "WHERE CD_CONTA = " & Me.txt_Conta_Debito.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND " & _
                                "(X_TIPO = 0) AND (X_ATIVO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConta_Debito, Sb_Sql)
                    Sb_Sql = String.Empty

                    ' No match shows the error and cancels validation, which keeps focus in the
                    ' field.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Conta_Debito.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbConta_Debito = Nothing
            ElseIf Me.txt_Conta_Debito.Text <> "" Then
                ' Non-numeric text opens the search under the "_Debito" key. Text still not
                ' numeric after the search is cleared.
                frm_Nome = Me.Name & "_Debito"
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                If IsNumeric(Me.txt_Conta_Debito.Text) = False Then
                    Me.txt_Conta_Debito.Text = ""
                    Me.lbl_Conta_Debito.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty field clears the description and the error without querying.
                Me.lbl_Conta_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Debito, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Credito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Credito.Click
        Try
            frm_Nome = Me.Name & "_Credito"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            ' Re-runs validation so the label reflects the code chosen in the search. A new
            ' CancelEventArgs is used, so its Cancel result is discarded.
            Call txt_Conta_Credito_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Debito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Debito.Click
        Try
            frm_Nome = Me.Name & "_Debito"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            ' Same re-validation after the debit search, again with a discarded CancelEventArgs.
            Call txt_Conta_Debito_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key keeps Enter from adding a line break to the notes.
                e.SuppressKeyPress = True
                ' Uses the same save-before-continuing logic as the installment button, but this
                ' prompt defaults to No (DefaultButton2).
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If

                ' Inside this Enter branch the condition is always true, so a Tab is always sent
                ' to move focus on.
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")

                ' The installment prompt appears only when btn_Salvar is disabled and installments
                ' are not generated automatically.
                If btn_Salvar.Enabled = False AndAlso X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = False Then
                    If MsgBox("Deseja Informar as Parcelas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        btn_Detalhamento_Parcelas_Click(Me, e)
                        ' The costs form is opened here only when X_Detalhar_Custos_Automatico is
                        ' False. When it is True, btn_Detalhamento_Parcelas_Click has already
                        ' opened it.
                        If btn_Custos.Enabled = True AndAlso X_Detalhar_Custos_Automatico = False Then
                            ' frm_Chamou is set to this form's name before the costs form opens.
                            frm_Chamou = Me.Name
                            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ' The help text passed to ComFocus is shown for the notes field.
        ComFocus(Me, Me.txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    Private Sub txt_Referente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        ComFocus(Me, Me.txt_Referente, "Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        SemFocus(Me, Me.txt_Referente, 1)
    End Sub

    Private Sub txt_Referente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Referente.KeyPress
        ' Letras is called with False here, while the account fields pass True.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub btn_Importar_Doc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' Documents can be imported only for a record with a numeric code. frm_Chamou is set to
        ' this form's name before the import form opens.
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub btn_Custos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Custos.Click
        ' Same numeric-code requirement as document import. The automatic call from
        ' btn_Detalhamento_Parcelas_Click also passes through this check.
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            frm_Chamou = Me.Name
            Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, Me.txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros receives the character code, and its result replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' The key held in Cd_Campo_Pesq calls btn_Vendedor_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' Leaves the field alone when its text equals txt_DescCampo.
            If Me.txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Vendedor.Text) = True Then
                Dim TbPesq As Recordset
                Dim Sb_Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                TbPesq = New ADODB.Recordset
                With TbPesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only entities flagged X_VENDEDOR = 1 match. The text returned by
                    ' Get_Filtro_Entidade_Filial(Me) is appended as further SQL.
                    Sb_Sql = "SELECT DS_ENTIDADE " & _
                                "FROM DBO.TBL_ENTIDADES " & _
                                "WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesq, Sb_Sql)
                    Sb_Sql = String.Empty

                    ' An unknown seller code shows the error and cancels validation. A match fills
                    ' lbl_Vendedor and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Vendedor com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbPesq = Nothing
            Else
                ' Empty or non-numeric text only clears the label and the error. Unlike the
                ' account fields, it never opens a search.
                Me.lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
