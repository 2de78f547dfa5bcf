' Wires the search form's buttons and grid to shared actions: the search button replays a
' configured key press, while the multi-select button, a grid double-click and Enter in the grid
' all call Selecionar.
Partial Public Class frm_PesqPadrao
    Inherits Form

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' Sends the key name looked up for Cd_Pesquisar; the braces make SendKeys treat it as a
        ' named key rather than literal characters.
        SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Selecionar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Close()

        Catch ex As Exception
            ' Failures go to Trata_Erros with the message, the running handler's name and this
            ' form's Name.
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
