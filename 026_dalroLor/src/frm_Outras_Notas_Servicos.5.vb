' Handles three form events through shared globals: Enter in the notes box confirms and saves, the
' history button opens the change-log search for the loaded record, and the blocked-record button
' requires an unlock permission and an authorization dialog before triggering the edit key.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The default button is No, so a stray Enter does not save.
            If MsgBox("Confirma Gravar o Serviço?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click( sender As Object,  e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' A numeric ID means a record is loaded; otherwise nothing opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ' *-----------------------* '
    ' *                       * '
    ' * REGISTRO BLOQUEADO    * '
    ' *                       * '
    ' *-----------------------* '
    Private Sub btn_Registro_Bloqueado_Edicao_Click( sender As Object,  e As EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click
      Try
        If Not X_Permitir_Usuario_Desbloquear_Registro Then
          MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
          Exit Sub
        End If
        ' Set before the authorization dialog is shown.
        frm_Chamou = "frm_Registro_Bloqueado"
        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
        ' The global flag read after the modal dialog closes decides whether the edit proceeds.
        If Not X_Autorizou_Credito Then Exit Sub
        ' Braces form SendKeys syntax for the key name looked up from Cd_Editar.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
      Catch ex As System.Exception
        Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
      End Try
    End Sub

End Class
