' Runs the form's lifecycle and keyboard shortcuts. On load it applies tab order, permissions,
' menu hints, images and saved settings, binds the branch recordset to the shared connection and
' starts a blank record; when opened from frm_CME with a numeric code, it loads that record.
' Shortcut keys dispatch to the new, save, search, print, edit, delete, cancel, table-info and
' exit actions. Closing offers to save pending edits and can stop while error markers remain;
' after closing, both recordsets are closed and released.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    Private Sub frm_CME_Contabilizacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objTabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            objTabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The recordset takes the shared connection and a client-side cursor here, before the
            ' form's other routines use it.
            TbFilial.ActiveConnection = CnBanco
            TbFilial.CursorLocation = CursorLocationEnum.adUseClient

            ' The blank record comes first, so a record found just below replaces it rather than
            ' being cleared by it.
            Novo(0)

            ' frm_Nome holds the name of the calling form. A code such as "15" becomes 15 and is
            ' looked up; empty or non-numeric text leaves the blank record.
            If frm_Nome = "frm_CME" Then
                If IsNumeric(frm_CME.txt_Codigo.Text) Then
                    Codigo_Pesquisado = CLng(frm_CME.txt_Codigo.Text)
                    Localizar()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Contabilizacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every shortcut fires only without Shift held, and each one maps to one form action.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Filial.Enabled Then txt_Filial.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Users allowed to alter get a save prompt when the Edit button is disabled, which
                ' is the state of a record being edited. Answering No only clears the error
                ' markers.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' Leftover error markers, such as those from a failed save, stop the search so the
                ' current record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' This form is recorded as the caller before the search dialog opens, and
                ' Localizar runs after the dialog returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqCME_Contabilizacao, "frm_CME_Contabilizacao", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes back to the branch field first, and only when that field is enabled,
                ' before the edit is cancelled.
                If txt_Filial.Enabled Then txt_Filial.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CME_CONTABILIZACAO", "SEL_CME_CONTABILIZACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Contabilizacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Contabilizacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADO's adStateOpen; only open recordsets are closed before their
            ' references are dropped.
            If TbFilial.State = 1 Then TbFilial.Close()
            TbFilial = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_CME_Contabilizacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes check applies only to users who have the alter permission.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbOKCancel + vbAbortRetryIgnore + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel keeps the form open and skips the error check below.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, this
                            ' form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' The close is cancelled while any error marker remains, for example after a save
                ' that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
