' Bulk-deletes the installments listed in the grid for the note in ed_Nota. After Alterar() and
' the guards below, it asks for confirmation, deletes one OUTRAS_NOTAS_PARCELAS record per grid
' row, then reloads the totals and resets the entry fields.
Imports System.Data.SqlClient
Imports nMivorio_NFe
Imports nMivorio_NFe.ModNFe

Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try

            Alterar()

            ' Deletion continues only if btn_Editar is disabled once Alterar() has run.
            If btn_Editar.Enabled = True Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            If MsgBox("Deseja mesmo excluir as parcelas apontadas ?", _
                        MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Every row in the grid is deleted, whether or not it is selected.
            For Item As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Excluindo parcela(s)... Aguarde !"
                ' Lets the status text repaint while the loop runs.
                Application.DoEvents()

                ' Quotes are doubled so the note number and CODIGO stay inside their SQL string
                ' literals.
                Deleta_Dados("OUTRAS_NOTAS_PARCELAS", "WHERE NR_NOTAFISCAL='" & ed_Nota.Text.Replace("'", "''") & "' AND CODIGO='" & Convert.ToString(dgv_Detalhamento.Rows(Item).Cells("CODIGO").Value).Replace("'", "''") & "'")

            Next

            MsgBox("Parcela(s) excluída(s) com sucesso !", MsgBoxStyle.Information, My.Application.Info.Title)

            Carrega_Totais_Parcelas() 'Atualiza informações nos Campos.
            Novo(2)

            If txt_VlParcela.Enabled = True Then txt_VlParcela.Focus()

            st_Status.Text = "Pronto"

        Catch ex As Exception

            ' The error text includes this handler's name.
            Call Trata_Erros(ex.Message & " Erro em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

End Class
