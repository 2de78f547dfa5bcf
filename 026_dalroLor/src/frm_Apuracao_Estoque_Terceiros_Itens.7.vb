' Double-clicking a detail row stores its CD_ID and row index in shared fields, then calls
' Localizar; any exception goes to Trata_Erros along with the handler's name.
Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' With no rows there is no current row to read, so the handler stops before touching
            ' cells.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells.Item("CD_ID").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            ' Localizar runs only after both fields are set from the same row.
            Call Localizar()

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
