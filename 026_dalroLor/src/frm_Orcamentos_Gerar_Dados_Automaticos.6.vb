' Clicking the search grid's view-failure button column shows the current row's validation error
' text in a message box, or a default no-failure message when that text is blank.
Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick

        Try

            Dim ds_erro As String = "Nenhuma Falha de Validação!"

            If Me.dgv_Pesquisa.Columns(e.ColumnIndex).Name = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then

                If Trim(dgv_Pesquisa.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value) <> "" Then
                    ds_erro = dgv_Pesquisa.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value
                End If

                ' The icon is informational while the default text remains, and exclamation once
                ' the row's error text replaced it.
                MsgBox(ds_erro, IIf(ds_erro = "Nenhuma Falha de Validação!", vbInformation, vbExclamation), My.Application.Info.Title)

            End If

        Catch ex As Exception
            ' Any failure goes to Trata_Erros with the method name appended.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
