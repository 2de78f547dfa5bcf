' Rejects the projection shown on the form: it needs a numeric code in lbl_Cod and an
' authorization status other than 1, a confirmation and a non-blank reason, then sets status 2
' with the current user, server time and reason, and calls Localizar.
Imports Mivorio.Empresarial.DBO
Imports System.Text
Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    Private Sub btn_Reprovar_Click(sender As Object, e As EventArgs) Handles btn_Reprovar.Click
        ' Without a numeric code in lbl_Cod the click does nothing, with no message.
        If IsNumeric(lbl_Cod.Text) Then
            ' Only status 1 blocks this; any other value, including 2, allows rejection.
            If CDbl(lbl_St_Autorizacao.Text) <> 1 Then
                If MsgBox("Confirma Reprovar Projeção?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Dim ds_motivo As String = ""
                Dim SQL As New StringBuilder
                ds_motivo = InputBox("Digite o Motivo da Reprovação: ", "Motivo Reprovação")

                ' Cancelling the InputBox gives an empty string, so it is refused like a blank
                ' reason.
                If String.IsNullOrWhiteSpace(ds_motivo) Then
                    MsgBox("O Motivo da Reprovação deve ser Informado. Operação não Realizada.", vbCritical, My.Application.Info.Title)
                    Exit Sub
                End If

                SQL.AppendLine("UPDATE DBO.TBL_FINANCEIRO_PROJECOES SET")
                SQL.AppendLine(String.Format("   CD_STATUS_AUTORIZACAO = {0},", 2))
                SQL.AppendLine(String.Format("   CD_USUARIO_REPROVACAO = {0},", Variaveis.Codigo_Usuario))
                SQL.AppendLine("    DT_REPROVACAO = GETDATE(),")
                ' Single quotes are doubled so a reason like can't stays inside the SQL string
                ' literal.
                SQL.AppendLine(String.Format("   DS_MOTIVO_REPROVACAO = '{0}'", ds_motivo.Replace("'", "''")))
                SQL.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", lbl_Cod.Text))

                _repositorioBase.Query(SQL.ToString)

                Variaveis.Codigo_Pesquisado = lbl_Cod.Text

                Localizar()
            Else
                MsgBox("Projeção já Autorizada!", vbExclamation, My.Application.Info.Title)
            End If
        End If
    End Sub

End Class
