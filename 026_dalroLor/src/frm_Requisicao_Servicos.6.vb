' Two button handlers: one simulates the delete key for the form, and the other opens a multi-item
' exclusion form and then reloads the item grid, the current item and the totals.
Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' The braces make SendKeys treat the returned text as a named key, so the form
            ' receives the same keystroke a user would press.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Exclusao_Multipla_Itens)
            ' These refreshes run only after the exclusion form call returns, so any changes made
            ' there show in the grid, item and totals.
            Carrega_Grid_Itens()
            Atualiza_Item()
            Carrega_Totais_Itens()
            Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
