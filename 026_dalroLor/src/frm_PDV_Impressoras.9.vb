' Handles the lookup fields on a PDV printer settings form: the TEF receipt ledger account, the
' TEF advance history code, the supply current account and the SAT default series. Each code box
' filters keystrokes through Numeros and opens a search form when the Cd_Campo_Pesq key is
' pressed. On Validating, a numeric code is looked up and its description is shown in the paired
' label, with ErrorProvider on frm_Principal flagging misses. Search buttons set the shared
' frm_Nome to a form-and-field tag just before calling Centra_Pesquisa. The decimal-places combo
' gains or drops a "4" option based on the two cupom emission combos.
Imports Mivorio.Empresarial

Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

#Region "Conta Contábil Recebimento TEF"

    ''' <summary>
    ''' Pressing the search key runs the same code as the search button; the KeyEventArgs is passed
    ''' along as the button's EventArgs, which works because it derives from EventArgs.
    ''' </summary>
    Private Sub txt_Conta_CTB_Recebimento_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Recebimento_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_CTB_Recebimento_TEF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_TEF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB_Recebimento_TEF.KeyPress
        ' Swaps the typed character for whatever Numeros returns for its character code, so the
        ' box only receives what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_CTB_Recebimento_TEF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB_Recebimento_TEF.Validating
        Try

            ' When the box holds the txt_DescCampo text, the lookup is skipped and the label and
            ' error icon are left as they were.
            If txt_Conta_CTB_Recebimento_TEF.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, takes the Else branch: the label and error
            ' are cleared and focus may leave, so a blank code is accepted.
            If IsNumeric(txt_Conta_CTB_Recebimento_TEF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Recebimento TEF."
                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset
                Dim S_Cmd_SQL As String
                With rst_Conta
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO report an accurate RecordCount, which the
                    ' check below relies on; a server-side forward-only cursor would report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CLng turns the text into a number before it goes into the SQL, so "0012" is
                    ' sent as 12. The query only matches accounts of the current company whose
                    ' X_TIPO is 0. A value too large for a Long throws, goes to the Catch, and
                    ' leaves e.Cancel False.
                    S_Cmd_SQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE " &
                                "CD_CONTA = " & CLng(txt_Conta_CTB_Recebimento_TEF.Text) &
                                " AND CD_EMPRESA = " & Codigo_Empresa &
                                " AND X_TIPO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, S_Cmd_SQL)

                    S_Cmd_SQL = String.Empty

                    ' Setting e.Cancel keeps focus in the box until a code that exists is typed or
                    ' the text is cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_TEF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first matching row's description is used.
                        lbl_Conta_CTB_Recebimento_TEF.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst_Conta = Nothing
                End With
            Else
                lbl_Conta_CTB_Recebimento_TEF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Recebimento_TEF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB_Recebimento_TEF.Click
        Try
            ' The tag combines this form's name with a suffix that identifies the field doing the
            ' search.
            frm_Nome = Me.Name & "_Conta_Contabil_Recebimento_TEF"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Historico Partida Recebimento Adiantamento TEF"

    Private Sub txt_Historico_Adiantamento_TEF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Adiantamento_TEF.GotFocus
        ' Shows the hint text while the box has focus; SemFocus on LostFocus is its counterpart.
        Call ComFocus(Me, txt_Historico_Adiantamento_TEF, "Código do Histórico de Adiantamento TEF.", 0)
    End Sub

    Private Sub txt_Historico_Adiantamento_TEF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Adiantamento_TEF.LostFocus
        Call SemFocus(Me, txt_Historico_Adiantamento_TEF, 1)
    End Sub

    Private Sub txt_Historico_Adiantamento_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Adiantamento_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Historico_Adiantamento_TEF_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Adiantamento_TEF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Adiantamento_TEF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Historico_Adiantamento_TEF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Adiantamento_TEF.Validating
        Try

            ' This follows the same skip, numeric check and cancel rules as the ledger account
            ' lookup above.
            If txt_Historico_Adiantamento_TEF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_Adiantamento_TEF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Recebimento TEF."
                Application.DoEvents()

                Dim rst_Historico As New ADODB.Recordset
                Dim S_Cmd_SQL As String
                With rst_Historico
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the account query, this one has no company filter and only matches
                    ' histories flagged X_ATIVO = 1.
                    S_Cmd_SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE " &
                                "CD_HISTORICO = " & CLng(txt_Historico_Adiantamento_TEF.Text) &
                                " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Historico, S_Cmd_SQL)

                    S_Cmd_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_TEF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico_Adiantamento_TEF.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_TEF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rst_Historico = Nothing
                End With
            Else
                lbl_Historico_Adiantamento_TEF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Adiantamento_TEF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Adiantamento_TEF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Adiantamento_TEF.Click
        Try
            ' The generic search form is given "frm_Contabil_Historicos" as its second argument,
            ' while the account search uses a dedicated form with an empty string.
            frm_Nome = Me.Name & "_Historico_Adiantamentos_TEF_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the branch NF series search, tagged for the SAT default series field.
    ''' </summary>
    Private Sub btn_Serie_Padrao_SAT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Serie_Padrao_SAT.Click
        Try
            frm_Nome = Me.Name & "_Serie_Padrao_NF_SAT"
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub PreencherOpcoesCasasDecimais()
        ' If either emission combo is at index 1, "4" is added, but only while the list has fewer
        ' than 3 items. Example: with 2 items and NFCE set to 1, "4" becomes the third item, and
        ' choosing 1 again adds nothing. "4" is removed only when the list has exactly 3 items and
        ' both combos are at 0. If SAT is at 1 and NFCE goes back to 0, the first branch still
        ' matches and "4" stays. If either combo has no selection (-1), neither branch removes it.
        If cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.SelectedIndex = 1 Or
            cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.SelectedIndex = 1 Then
            If cmbCasasDecimaisValorUnitario.Items.Count < 3 Then _
                cmbCasasDecimaisValorUnitario.Items.Add("4")
        ElseIf cmbCasasDecimaisValorUnitario.Items.Count = 3 And cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.SelectedIndex = 0 And
            cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.SelectedIndex = 0 Then
            cmbCasasDecimaisValorUnitario.Items.Remove("4")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the decimal-places options whenever the NFCE choice changes.
    ''' </summary>
    Private Sub Cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.SelectedIndexChanged
        Call PreencherOpcoesCasasDecimais()
    End Sub

#Region "DATA DA VERSÃO DO SOFTWARE DA IMPRESSORA"

    Private Sub txt_DataVersaoSoftwareImpressora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataVersaoSoftwareImpressora.Validating
        Try
            ' An empty date shows the "required" message but does not cancel, so focus can still
            ' leave the box.
            If txtDataVersaoSoftwareImpressora.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDataVersaoSoftwareImpressora, "A Data da versão do software da impressora é obrigatória.", ErrorIconAlignment.MiddleLeft)
            Else ' VALIDO A DATA
                ' Text made only of spaces is not "" and fails this check, so it gets no error and
                ' no date check.
                If Trim(txtDataVersaoSoftwareImpressora.Text) <> "" Then
                    ' Format_Data receives both the box and its text. When it returns False, the
                    ' provider message is cleared and focus is held in the box.
                    If Not Format_Data(txtDataVersaoSoftwareImpressora, txtDataVersaoSoftwareImpressora.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtDataVersaoSoftwareImpressora, "", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#Region "CÓDIGO DA CONTA CORRENTE SANGRIA PDV"

    ''' <summary>
    ''' Looks up the current account through the repository instead of a raw recordset, passing the
    ''' text exactly as typed. When no account is found, the error is shown and the label cleared,
    ''' but e.Cancel is never set, so focus can leave with an unknown code.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Suprimento_PDV_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Suprimento_PDV.Validating
        Try
            If txt_Conta_Corrente_Suprimento_PDV.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente_Suprimento_PDV.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Sangria PDV."
                Application.DoEvents()

                ' The repository is built on the shared instance returned by
                ' RepositorioBaseEmpresarial.ObterInstancia; a Nothing result is treated as "not
                ' found".
                Dim contaCorrente As Entities.Financeiro.ContaCorrente =
                            New Repositorio.Financeiro.FinanceiroRepositorio(Global.Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).ObterContaCorrente(txt_Conta_Corrente_Suprimento_PDV.Text)

                If Not IsNothing(contaCorrente) Then
                    lbl_Conta_Corrente_Suprimento_PDV.Text = contaCorrente.Descricao
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Suprimento_PDV, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Suprimento_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    lbl_Conta_Corrente_Suprimento_PDV.Text = ""
                End If
            Else
                lbl_Conta_Corrente_Suprimento_PDV.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Suprimento_PDV, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Suprimento_PDV_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Suprimento_PDV.KeyDown
        Try
            ' The search key opens the current account search, the same as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Corrente_Suprimento_PDV_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Suprimento_PDV_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Suprimento_PDV.KeyPress
        ' Uses the same Numeros keystroke filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Conta_Corrente_Suprimento_PDV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Suprimento_PDV.Click
        Try
            ' The tag suffix matches the field name, and the current account search form is opened
            ' with an empty second argument.
            frm_Nome = Me.Name & "_Conta_Corrente_Suprimento_PDV"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
