' Handles the input events of a settings form's hour, interval, date and backup-folder boxes.
' Keystrokes in the numeric boxes are passed through Funcoes.Numeros, and on Validating each hour
' box is checked against 23, with the message shown or cleared through
' frm_Principal.ErrorProvider. Most of the hour checks then call Formata_Campos. The backup-folder
' box is checked against the file system, can create a missing folder when the user agrees, and
' can be filled from a folder dialog on double-click. Handlers wrapped in Try send the exception
' message and the handler's own name to Procedures.Trata_Erros.
Partial Public Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

#Region "TELA PADRÃO"

    ''' <summary>
    ''' Checks the BAYER export hour when focus leaves the box. It never sets e.Cancel, so focus can
    ''' still move on with an hour above 23; the ErrorProvider icon is the only sign of the problem.
    ''' </summary>
    Private Sub txt_HrExportacaoBayer_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrExportacaoBayer.Validating

        Try

            ' Text equal to Variaveis.txt_DescCampo returns at once, skipping both the range check
            ' and Formata_Campos.
            If txt_HrExportacaoBayer.Text = Variaveis.txt_DescCampo Then Return

            ' Blank or whitespace-only text skips the range check and leaves any earlier error
            ' message in place, but Formata_Campos still runs.
            If Trim(txt_HrExportacaoBayer.Text) <> "" Then

                ' The string is converted to a number for this comparison. For example, "24" is
                ' above 23 and sets the message, while "23" or "0" clears it. Text that cannot be
                ' converted throws, and the Catch below reports it.
                If txt_HrExportacaoBayer.Text > 23 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExportacaoBayer, "Hora da Exportação BAYER deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)

                Else

                    ' Passing an empty message clears an error set by an earlier validation of
                    ' this box.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExportacaoBayer, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            Call Formata_Campos()

        Catch Trata_Erro As Exception

            ' The report joins the exception text with the running method's name, found by
            ' reflection, and passes the form name so the source can be located.
            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_HrExecucaoAjustes_GotFocus(sender As Object, e As System.EventArgs) Handles txt_HrExecucaoAjustes.GotFocus

        ' Every box in this file that has both focus handlers gets ComFocus with a caption and 0
        ' on entry, and SemFocus with 1 on exit.
        Call Procedures.ComFocus(Me, txt_HrExecucaoAjustes, "Hora Exportação AJUSTES.", 0)

    End Sub

    Private Sub txt_HrExecucaoAjustes_LostFocus(sender As Object, e As System.EventArgs) Handles txt_HrExecucaoAjustes.LostFocus

        Call Procedures.SemFocus(Me, txt_HrExecucaoAjustes, 1)

    End Sub

    Private Sub txt_HrExportacaoAjustes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrExecucaoAjustes.KeyPress

        ' The typed character's code goes through Funcoes.Numeros, and whatever code comes back
        ' replaces the key the box receives.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Uses the same rules as the BAYER hour check: an early return on Variaveis.txt_DescCampo, a
    ''' skip on blank text, a limit of 23 with no cancel, then Formata_Campos.
    ''' </summary>
    Private Sub txt_HrExecucaoAjustes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrExecucaoAjustes.Validating

        Try

            If txt_HrExecucaoAjustes.Text = Variaveis.txt_DescCampo Then Return

            If Trim(txt_HrExecucaoAjustes.Text) <> "" Then

                If txt_HrExecucaoAjustes.Text > 23 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExecucaoAjustes, "Hora de execução dos AJUSTES deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExecucaoAjustes, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            Call Formata_Campos()

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_HrExecucaoBackup_GotFocus(sender As Object, e As System.EventArgs) Handles txt_HrExecucaoBackup.GotFocus

        Call Procedures.ComFocus(Me, txt_HrExecucaoBackup, "Hora Exportação BACKUP.", 0)

    End Sub

    Private Sub txt_HrExecucaoBackup_LostFocus(sender As Object, e As System.EventArgs) Handles txt_HrExecucaoBackup.LostFocus

        Call Procedures.SemFocus(Me, txt_HrExecucaoBackup, 1)

    End Sub

    Private Sub txt_HrExecucaoBackup_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrExecucaoBackup.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Uses the same hour check for the backup time. An out-of-range value only shows the icon and
    ''' does not hold focus.
    ''' </summary>
    Private Sub txt_HrExecucaoBackup_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HrExecucaoBackup.Validating

        Try

            If txt_HrExecucaoBackup.Text = Variaveis.txt_DescCampo Then Return

            If Trim(txt_HrExecucaoBackup.Text) <> "" Then

                If txt_HrExecucaoBackup.Text > 23 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExecucaoBackup, "Hora de execução do BACKUP deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HrExecucaoBackup, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            Call Formata_Campos()

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Accepts an empty path without any check. A path that isDirectory accepts is either kept,
    ''' created, or cleared. Any other non-empty path is rejected.
    ''' </summary>
    Private Sub txt_CaminhoFisicoServidorBackup_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CaminhoFisicoServidorBackup.Validating

        Try

            ' Because And does not short-circuit, isDirectory is called even when the text is
            ' empty.
            If Not String.IsNullOrEmpty(txt_CaminhoFisicoServidorBackup.Text) And isDirectory(txt_CaminhoFisicoServidorBackup.Text) Then

                ' An existing folder passes with no message.
                If Not System.IO.Directory.Exists(txt_CaminhoFisicoServidorBackup.Text) Then

                    If MsgBox("O Diretório " & txt_CaminhoFisicoServidorBackup.Text & " não existe!" & vbNewLine & "Deseja criar este Diretório?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' If the folder cannot be created, the exception skips the success message
                        ' and goes to the Catch.
                        System.IO.Directory.CreateDirectory(txt_CaminhoFisicoServidorBackup.Text)
                        MsgBox("O Diretório " & txt_CaminhoFisicoServidorBackup.Text & " foi criado com sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

                    Else

                        MsgBox("O Diretório " & txt_CaminhoFisicoServidorBackup.Text & " não foi criado.", MsgBoxStyle.Information, My.Application.Info.Title)
                        ' Clearing the box leaves it empty, which the first condition accepts on
                        ' the next validation.
                        txt_CaminhoFisicoServidorBackup.Text = ""

                    End If

                End If

            ElseIf Not String.IsNullOrEmpty(txt_CaminhoFisicoServidorBackup.Text) Then

                ' Reached when isDirectory rejects non-empty text.
                MsgBox("O Diretório informado não pode ser utilizado." & vbNewLine & "Verifique a informação inserida.", MsgBoxStyle.Information, My.Application.Info.Title)
                ' The event is cancelled so focus stays in the box.
                txt_CaminhoFisicoServidorBackup.Focus()
                e.Cancel = True

            End If

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens a folder picker that starts at the current path, or at the process's working directory
    ''' when the box is empty.
    ''' </summary>
    Private Sub txt_CaminhoFisicoServidorBackup_DoubleClick(sender As Object, e As System.EventArgs) Handles txt_CaminhoFisicoServidorBackup.DoubleClick

        Dim FolderDlg As New FolderBrowserDialog
        Dim Diretorio As String = ""
        Dim DiretorioBackup As String = ""

        Try

            If String.IsNullOrEmpty(txt_CaminhoFisicoServidorBackup.Text) Then

                Diretorio = Environment.CurrentDirectory

            Else

                Diretorio = txt_CaminhoFisicoServidorBackup.Text

            End If

            FolderDlg.SelectedPath = Diretorio
            ' The dialog result is ignored. On cancel, SelectedPath keeps the starting folder, so
            ' the comparison below leaves the box unchanged.
            Call FolderDlg.ShowDialog()
            DiretorioBackup = FolderDlg.SelectedPath

            ' For example, if the box is empty and the working directory is chosen again, the
            ' paths match and the box stays empty. Picking a different folder fills it.
            If Not String.IsNullOrEmpty(DiretorioBackup) And DiretorioBackup <> Diretorio Then

                ' Setting Text here does not validate the path. That happens only when the
                ' Validating event fires for the box.
                txt_CaminhoFisicoServidorBackup.Text = FolderDlg.SelectedPath

            End If

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            ' Runs on both success and error, so the dialog is always released.
            FolderDlg.Dispose()

        End Try

    End Sub

#End Region

#Region "MIVORIO"

    Private Sub txt_Nr_Intervalo_Ez_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Intervalo_Ez.GotFocus

        Call Procedures.ComFocus(Me, txt_Nr_Intervalo_Ez, "Intervalo de Integração.", 0)

    End Sub

    Private Sub txt_Nr_Intervalo_Ez_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Intervalo_Ez.LostFocus

        Call Procedures.SemFocus(Me, txt_Nr_Intervalo_Ez, 1)

        ' Only an exactly empty string becomes 0. Spaces are left as typed.
        If txt_Nr_Intervalo_Ez.Text = "" Then txt_Nr_Intervalo_Ez.Text = 0

    End Sub

    Private Sub txt_Nr_Intervalo_Ez_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_Intervalo_Ez.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_HoraExecucaoAuditoria_GotFocus(sender As Object, e As EventArgs) Handles txt_HoraExecucaoAuditoria.GotFocus

        Procedures.ComFocus(Me, txt_HoraExecucaoAuditoria, "Hora Auditoria.", 0)

    End Sub

    Private Sub txt_HoraExecucaoAuditoria_LostFocus(sender As Object, e As EventArgs) Handles txt_HoraExecucaoAuditoria.LostFocus

        Procedures.SemFocus(Me, txt_HoraExecucaoAuditoria, 1)

    End Sub

    Private Sub txt_HoraExecucaoAuditoria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HoraExecucaoAuditoria.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_HoraExecucaoAuditoria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_HoraExecucaoAuditoria.Validating

        Try

            If txt_HoraExecucaoAuditoria.Text = Variaveis.txt_DescCampo Then Return

            If Trim(txt_HoraExecucaoAuditoria.Text) <> "" Then

                ' The limit is inclusive: "23" clears the error and "24" sets it.
                If txt_HoraExecucaoAuditoria.Text > 23 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HoraExecucaoAuditoria, "Hora da Auditoria deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_HoraExecucaoAuditoria, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            Call Formata_Campos()

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same hour check as the others, except that Formata_Campos is not called afterwards.
    ''' </summary>
    Private Sub txtHorario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHorario.Validating

        Try

            If txtHorario.Text = Variaveis.txt_DescCampo Then Return

            If Trim(txtHorario.Text) <> "" Then

                If txtHorario.Text > 23 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtHorario, "Hora da geração dos arquivos deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)

                Else

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtHorario, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txtHorario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtHorario.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDataGeracaoArquivos_GotFocus(sender As Object, e As EventArgs) Handles txtDataGeracaoArquivos.GotFocus

        Call Procedures.ComFocus(Me, txtDataGeracaoArquivos, "Data geração arquivos.", 0)

    End Sub

    Private Sub txtDataGeracaoArquivos_LostFocus(sender As Object, e As EventArgs) Handles txtDataGeracaoArquivos.LostFocus

        Call Procedures.SemFocus(Me, txtDataGeracaoArquivos, 1)

    End Sub

    Private Sub txtDataGeracaoArquivos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataGeracaoArquivos.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Blank text is accepted without calling Funcoes.Format_Data.
    ''' </summary>
    Private Sub txtDataGeracaoArquivos_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataGeracaoArquivos.Validating

        Try

            If Trim(txtDataGeracaoArquivos.Text) <> "" Then

                ' Funcoes.Format_Data receives both the box and its text. A False result cancels
                ' validation so focus stays here until the date is accepted or cleared.
                If Not Funcoes.Format_Data(txtDataGeracaoArquivos, txtDataGeracaoArquivos.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch Trata_Erro As Exception

            Call Procedures.Trata_Erros(Trata_Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
