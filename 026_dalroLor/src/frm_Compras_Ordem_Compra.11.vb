' Handles the header fields of a purchase-order form: focus hints, key filtering, lookups and
' validation for branch, status, freight, taxes and delivery term, plus the buttons that open the
' installments and items detail forms. Branch and status codes are checked against the database
' through a client-side ADODB recordset on CnBanco. Problems are marked on
' frm_Principal.ErrorProvider, and Verifica_ErrorProvider later reads those marks to decide
' whether the form may close or the items flow may go on. Several handlers share one save rule: if
' lbl_Cod holds no numeric code, Gravar(0) runs first; if the order has a code and btn_Editar is
' disabled, the user is asked before saving. Lookup keys pressed in some fields reuse the matching
' button click handlers.
Imports ADODB

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form


#Region "Botão Formas de Pagamento"
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs)
        Try
            ' The "_FrPagto" suffix sets frm_Nome to a different value from the one
            ' btn_Filial_Click uses (the bare form name), so the two lookups opened from this form
            ' can be told apart.
            frm_Nome = Me.Name & "_" & "FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            ' Every handler in this form reports errors the same way, passing the exception text,
            ' the name of the running method and the form name to Trata_Erros instead of
            ' rethrowing.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Empresa Filial"
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character becomes a number, goes through Numeros, and the returned code
        ' replaces the key the textbox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' A blank branch code is marked as required but the event is not cancelled, so focus
            ' can still leave the field.
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Text equal to txt_DescCampo skips the lookup and leaves any existing error mark
                ' and label unchanged.
                If txt_Filial.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Filial.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' DoEvents lets the status-bar message repaint before the database query
                    ' blocks the UI thread.
                    Application.DoEvents()
                    Dim TbFilial = New ADODB.Recordset : Dim sSQLFilial As String
                    With TbFilial
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO fill RecordCount, which the zero-row test
                        ' below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' The query is built by concatenation and filtered by both branch and company.
                    ' For example, text "3" with Codigo_Empresa 1 gives "... WHERE CD_FILIAL = 3
                    ' AND CD_EMPRESA = 1".
                    sSQLFilial = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, sSQLFilial)
                    sSQLFilial = ""
                    If TbFilial.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until the user enters a branch code
                        ' that exists for the current company.
                        e.Cancel = True
                    Else
                        Me.lbl_Filial.Text = TbFilial!DS_FILIAL
                        ' An empty message is passed once the branch is found, replacing the
                        ' earlier error text for this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    TbFilial.Close() : TbFilial = Nothing
                Else
                    ' Non-numeric text clears the description label and gets the same "required"
                    ' message as blank input, without cancelling.
                    Me.lbl_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botão Filial"
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub frm_Compras_Ordem_Compra_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-record prompt and the error check apply only to users whose permission
            ' record allows changes.
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancelling here keeps the form open and skips the error-provider
                            ' check below.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            ' After saving, the check on the following line still runs, so closing
                            ' stays blocked if validation marks remain.
                            Call Gravar(0)
                        Case vbNo
                            ' Discarding changes clears every mark on the shared ErrorProvider, so
                            ' the check that follows runs against a cleared provider.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing = True Then
                                ' The form is disposed explicitly only when the parent MDI form is
                                ' closing.
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Whatever answer was chosen, the form's close is cancelled when
                ' Verifica_ErrorProvider reports pending errors.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


#Region "Valor do Frete a Pagar"

    Private Sub txt_VlFrete_Conhecimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.GotFocus
        Call ComFocus(Me, txt_VlFrete_Conhecimento, "Valor do Frete a Pagar.", 0)
    End Sub
    Private Sub txt_VlFrete_Conhecimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_Conhecimento.KeyPress
        ' Verifica_Itens decides whether the keystroke is swallowed, and NumerosD then receives
        ' the key code together with the text typed so far in the active control.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlFrete_Conhecimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.LostFocus
        Call SemFocus(Me, txt_VlFrete_Conhecimento, 1)
    End Sub

    Private Sub txt_VlFrete_Conhecimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_Conhecimento.Validating
        Try
            If txt_VlFrete_Conhecimento.Text = txt_DescCampo Then Exit Sub

            ' Any edit to this value re-runs Formata_Campos, unless the text still equals
            ' txt_DescCampo.
            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFrete_Conhecimento_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFrete_Conhecimento.TextChanged
        ' Any text change, including changes made by code, sets the shared X_Alterou_Valores flag
        ' that other code in the form reads.
        X_Alterou_Valores = True
    End Sub


#End Region

#Region "Valor do Frete NF"

    Private Sub txt_VlFrete_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.GotFocus
        Call ComFocus(Me, txt_VlFrete_NF, "Valor do Frete da Nota Fiscal.", 0)
    End Sub
    Private Sub txt_VlFrete_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress
        ' Unlike the freight-to-pay field, this one has no Verifica_Itens gate; keys are only
        ' filtered through NumerosD.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlFrete_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFrete_NF.LostFocus
        Call SemFocus(Me, txt_VlFrete_NF, 1)
    End Sub

    Private Sub txt_VlFrete_NF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFrete_NF.Validating
        Try
            If txt_VlFrete_NF.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "Pressionado Tecla F3 Formas de Pagamento"

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' When the key matches Cd_Campo_Pesq, the same lookup runs as when the payment-terms
            ' button is clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pressionado Tecla F3 Transportador"

    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' Reuses the carrier button's click handler, so the key and the button open the same
            ' lookup.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Transportador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botão para Parcelas"

    Private Sub btn_Detalhamento_Parcelas_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Parcelas.Click
        Try
            ' A true result from Set_Registro_Bloqueado on TbOrdemCompra stops the handler before
            ' any save or detail form.
            If Set_Registro_Bloqueado(True, 1, TbOrdemCompra, Me) Then Exit Sub

            ' Installments need a saved order. A new order is saved first, and if lbl_Cod is still
            ' non-numeric afterwards (the save did not produce a code) nothing opens.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' An existing order is offered a save only when the user may change
                        ' records and btn_Editar is disabled. Answering No still opens the
                        ' installments form.
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Centra_Detalhamento is called with 0 to open frm_Compras_Ordem_Compra_Parcelas.
            Call Centra_Detalhamento(frm_Compras_Ordem_Compra_Parcelas, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Botão para Itens"
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs)

        Try
            ' Same lock check and save-first rule as the installments button.
            If Set_Registro_Bloqueado(True, 1, TbOrdemCompra, Me) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                        ' For an existing order in the editing state, an AFI/OT result of "N"
                        ' stops the handler here, before the items form is opened.
                        If Verifica_Dados_Adicionais_Filial() = True Then
                            If Verifica_OT_AFI() = "N" Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' The items form opens before the AFI/OT checks below, and frm_Chamou records this
            ' form as the caller.
            Call Centra_Detalhamento(frm_Compras_Ordem_Compra_Itens, 0)
            frm_Chamou = Me.Name

            If Verifica_Dados_Adicionais_Filial() = True Then
                Dim Tipo_OTxAFI As String = ""
                Tipo_OTxAFI = Verifica_OT_AFI()

                ' A blank result from Verifica_OT_AFI skips the observation text and message box,
                ' but the error-provider check below still runs.
                If Trim(Tipo_OTxAFI) <> "" Then
                    If Tipo_OTxAFI = "N" Then
                        ' Mensagem_AFI_OT is appended only if not already present. For example,
                        ' "Entrega" becomes "Entrega " followed by the message on the first call,
                        ' and later calls leave it unchanged.
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT
                        End If

                        ' For "N", the buttons are set with Controla_Botoes(3) and both the
                        ' control-number and work-order fields are marked for the user to review.
                        Call Controla_Botoes(3)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, " Verificar Número de Controle - AFI .", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "Verificar Número Ordem de Trabalho.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Else
                        If txt_OBS.Text.IndexOf(Mensagem_AFI_OT) < 0 Then
                            txt_OBS.Text = txt_OBS.Text & " " & Mensagem_AFI_OT
                        End If
                        ' For any other non-blank result, the same message is shown, but the marks
                        ' on both fields get an empty message.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Nr_Controle, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Trabalho, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        MsgBox(Mensagem_AFI_OT, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If

                End If


                ' Pending marks, such as those set for "N" above, stop the handler before
                ' Localizar runs, and focus moves to the first field with an error.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If
            End If


            ' The order is reloaded by its code through Localizar, using the shared
            ' Codigo_Pesquisado value.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Observações"

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Try
            Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key stops Enter from reaching the textbox as input.
                e.SuppressKeyPress = True
                ' Enter in the observations field applies the same save-first rule as the detail
                ' buttons, defaulting the prompt to No.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                    SendKeys.Send("{TAB }")
                End If
                ' With btn_Salvar disabled, the user is offered the items step directly, which
                ' runs the full items-button flow including its lock and AFI/OT checks.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call btn_Detalhamento_Itens_Click(Me, e)
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

#End Region

#Region "Observações"

    Private Sub txt_Referente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Dados/Informações no Cabeçalho do Orçamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub
#End Region

#Region "Status"
    Private Sub ed_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Cliente.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Status.KeyPress
        ' Same Numeros filter as the branch code: only the code returned by Numeros reaches the
        ' field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Status_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim TbStatus = New ADODB.Recordset : Dim sSQLStatus As String
                With TbStatus
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The status code is concatenated into a query on TBL_STATUS. Unlike the branch
                ' lookup, no company filter is applied.
                sSQLStatus = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbStatus, sSQLStatus)
                sSQLStatus = ""
                If TbStatus.RecordCount = 0 Then
                    ' An unknown status is marked but not cancelled, so focus can move on while
                    ' the error mark remains.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "Nenhum Status com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Me.lbl_Status.Text = TbStatus!DS_STATUS
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                TbStatus.Close() : TbStatus = Nothing
            Else
                ' Blank or non-numeric text clears both the label and any error mark, so an empty
                ' status is accepted.
                Me.lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Outros Impostos"
    Private Sub txt_Impostos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impostos.GotFocus
        ' The hint text passes through CorrigirMensagemConformeRamoAtividade before it is shown.
        Call ComFocus(Me, txt_Impostos, CorrigirMensagemConformeRamoAtividade("Descrição dos Impostos da Ordem de Compra."), 0)
    End Sub
    Private Sub txt_Impostos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impostos.KeyPress
        ' Characters are filtered through Letras with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Impostos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impostos.LostFocus
        Call SemFocus(Me, txt_Impostos, 1)
    End Sub

    Private Sub txt_Impostos_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Impostos.Validating
        Try
            If txt_Impostos.Text = txt_DescCampo Then Exit Sub

            ' Text that is blank after trimming is marked as required, and the event is not
            ' cancelled.
            If Trim(txt_Impostos.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Impostos, "Descrição dos Impostos é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' Any non-blank description gets an empty message on the provider for this field.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Impostos, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Observações"
    Private Sub txt_Atencao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.GotFocus
        Try
            ' This handler wraps ComFocus in the shared error handling, unlike the other focus
            ' handlers in this section.
            Call ComFocus(Me, txt_Atencao, "Prazo de Validade do Orçamento.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Atencao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Atencao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Atencao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Atencao.LostFocus
        Try
            Call SemFocus(Me, txt_Atencao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "Observações"
    Private Sub txt_PrEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.GotFocus
        Call ComFocus(Me, txt_PrEntrega, "Código do Prazo de Entrega.", 0)
    End Sub

    Private Sub txt_PrEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrEntrega.LostFocus
        Call SemFocus(Me, txt_PrEntrega, 1)
    End Sub

    Private Sub txt_PrEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrEntrega.KeyDown
        Try
            ' The lookup key reuses the delivery-term button's click handler.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_PrEntrega_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrEntrega.KeyPress
        ' Delivery-term codes are filtered through Numeros, like the branch and status codes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
