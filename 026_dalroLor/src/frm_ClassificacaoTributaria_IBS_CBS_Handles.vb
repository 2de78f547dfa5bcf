' Event handlers for the IBS/CBS tax classification form. Each toolbar button turns its click into
' a keystroke through SendKeys, using the key name that Busca_Descricao_Tecla returns for that
' action. Other handlers cover several jobs: they load a record when a code is typed or handed
' over through Codigo_Pesquisado, filter typed characters through Numeros, and show or hide
' dependent panels from the combo boxes. Pressing Enter on the last date field saves the record,
' and the import button calls an external classification service. Every handler sends failures to
' Trata_Erros with the exception message and the current method name taken by reflection.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_ClassificacaoTributaria_IBS_CBS
    Inherits System.Windows.Forms.Form

#Region "Declaracoes"

#End Region

#Region "Rotinas"

    ''' <summary>
    ''' The braces are SendKeys syntax for a named key, so Busca_Descricao_Tecla must return a name
    ''' SendKeys recognises; otherwise Send throws and the catch reports it.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            ' The error text adds the handler's own name through reflection, so each copy of this
            ' catch reports where it failed without a hard-coded label.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so whatever reacts to the search key can
            ' tell that this form asked for it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button uses the Cd_InfoTab key code rather than a code named after
            ' the button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_ClassificacaoTributaria_IBS_CBS_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' A record is loaded on show only when frm_Nome is "CHAMOU_CADASTRO" and
            ' Codigo_Pesquisado is positive; with zero or any other frm_Nome the form opens
            ' without loading anything.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating

        Try

            ' Leaving at this point skips the status reset below, which is harmless because the
            ' status has not been changed yet.
            If txtCodigo.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text skips the lookup, and e.Cancel is never set here, so focus can
            ' always leave the field.
            If IsNumeric(txtCodigo.Text) Then

                Dim TbPesquisa As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    ' A value of 3 is the ADO client-side cursor, which lets RecordCount report
                    ' the real row count that the check below depends on.
                    .CursorLocation = 3

                    ' The typed code is inserted straight into the WHERE clause, so this only
                    ' works because IsNumeric passed above.
                    Dim Sql As String = "SELECT * FROM DBO.TBL_CLASSIFICACAO_TRIBUTARIA_CST_IBS_CBS WHERE (CD_ID = " & txtCodigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)
                    Sql = String.Empty

                    ' When no row is found, Codigo_Pesquisado and the form stay unchanged. For
                    ' example, typing 15 when row 15 exists sets Codigo_Pesquisado to 15 and then
                    ' calls Localizar.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = CLng(.Fields("CD_ID").Value)
                        Call Localizar()
                    End If
                    .Close()
                End With
                TbPesquisa = Nothing
            End If

            ' The status returns to ready whether or not a record was found.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCST_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCST.KeyPress
        ' The key's character code goes through Numeros, and the code it returns replaces the
        ' typed character, so Numeros alone decides what this field accepts; the same filter is
        ' applied to the fields below.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCodigoCST_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoCST.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataInicioVigencia_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataInicioVigencia.KeyPress
        ' The date fields use the same filter, so any separators must be acceptable to Numeros or
        ' be added later by Format_Data.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataFimVigencia_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataFimVigencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txtCSTRegular_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCSTRegular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtClassificacaoTributariaRegular_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtClassificacaoTributariaRegular.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmbTributoRegular_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTributoRegular.SelectedIndexChanged
        ' Index 0 clears the CST and classification fields before hiding them, so hidden panels do
        ' not keep stale values; any other index only shows the panels and keeps their contents.
        If cmbTributoRegular.SelectedIndex = 0 Then
            txtCSTRegular.Text = ""
            txtClassificacaoTributariaRegular.Text = ""
            pnlCSTRegular.Visible = False
            pnlClassificacaoTributariaRegular.Visible = False
        Else
            pnlCSTRegular.Visible = True
            pnlClassificacaoTributariaRegular.Visible = True
        End If
    End Sub

    Private Sub txtDataInicioVigencia_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataInicioVigencia.Validating
        Try

            ' A blank date is accepted without calling Format_Data, and any existing error icon on
            ' it is left as it is.
            If Trim(txtDataInicioVigencia.Text) <> "" Then
                ' Format_Data receives the TextBox as well as its text; a False result cancels
                ' validation so focus stays in the field, while success clears the icon by setting
                ' an empty message.
                If Not Format_Data(txtDataInicioVigencia, txtDataInicioVigencia.Text) Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioVigencia, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDataFimVigencia_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFimVigencia.Validating
        Try

            ' Uses the same rule as the start date: blank is accepted, a rejected value keeps
            ' focus, and a valid value clears its icon.
            If Trim(txtDataFimVigencia.Text) <> "" Then
                If Not Format_Data(txtDataFimVigencia, txtDataFimVigencia.Text) Then
                    e.Cancel = True
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtDataFimVigencia, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txtDataFimVigencia_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDataFimVigencia.KeyDown
        Try
            ' Ctrl combinations are ignored entirely, so Ctrl+Enter does not save.
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Keys.Enter Then

                ' Suppressing the key press stops Enter from reaching the KeyPress filter and from
                ' beeping.
                e.SuppressKeyPress = True

                ' A non-numeric code means the record has no ID yet, so the record is saved
                ' without asking.
                If Not IsNumeric(txtCodigo.Text) Then
                    Call Gravar(0)

                    If Not IsNumeric(txtCodigo.Text) Then Exit Sub
                Else
                    ' An existing record is saved only when the X_ALTERAR permission is True and
                    ' btn_Editar is disabled, and only after the user confirms; the default button
                    ' is No.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Because this is an Async Sub, exceptions from the awaited import still reach this Try block,
    ''' since the Await is inside it.
    ''' </summary>
    Private Async Sub btn_ImportarClassificacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportarClassificacao.Click
        Try
            ' An empty CST asks before importing everything; otherwise the import is limited to
            ' the typed CST. Answering No, which is the default, cancels in both cases.
            If String.IsNullOrEmpty(txtCST.Text) Then
                If (MsgBox($"Importar Todas as Classificações? {vbCr}Se Preferir, Filtre Informando o Campo 'CST'.", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                    Exit Sub
                End If
            Else
                If (MsgBox($"Importar Todas as Classificações Vinculadas ao CST {txtCST.Text}?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                    Exit Sub
                End If
            End If

            ' A new service is created on every click with the certificate and the user code,
            ' replacing any earlier instance held in the field.
            _conformidadeFacilServico = New Mivorio.Empresarial.Negocios.Integracoes.ConformidadeFacil.ConformidadeFacilServico(Funcoes.ObterCertificado(), CInt(Codigo_Usuario))

            Await _conformidadeFacilServico.ImportarClassificacaoTributaria(txtCST.Text)
            ' The success message is shown only after the awaited import finishes without
            ' throwing.
            frm_Principal.st_Status.Text = "Classificações Importadas com Sucesso!"
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AjustarCorFundoLayoutPanel()
        Me.FlowLayoutPanel.BackColor = System.Drawing.SystemColors.Control
    End Sub

    ''' <summary>
    ''' The ErrorProvider belongs to frm_Principal, so clearing it removes every icon it currently
    ''' shows, not only the ones on this form.
    ''' </summary>
    Private Sub LimparErrosValidacaoProvider()
        ' Fecha os pictures de erros do provider
        frm_Principal.ErrorProvider.Clear()
    End Sub

    Private Sub cmbDiferimento_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDiferimento.SelectedIndexChanged

        If cmbDiferimento.SelectedIndex = 0 Then
            ' Index 0 resets both deferral percentages to "0,00", written with a comma as the
            ' decimal separator, before hiding their panels; other indexes only show the panels.
            txtPercentualDiferimentoCBS.Text = "0,00"
            txtPercentualDiferimentoIBS.Text = "0,00"
            pnlDiferimentoCbs.Visible = False
            pnlDiferimentoIbs.Visible = False
        Else
            pnlDiferimentoCbs.Visible = True
            pnlDiferimentoIbs.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The background colour is set again on every resize of the flow panel, through
    ''' AjustarCorFundoLayoutPanel.
    ''' </summary>
    Private Sub FlowLayoutPanel_SizeChanged(sender As Object, e As EventArgs) Handles FlowLayoutPanel.SizeChanged
        AjustarCorFundoLayoutPanel()
    End Sub

#End Region
End Class
