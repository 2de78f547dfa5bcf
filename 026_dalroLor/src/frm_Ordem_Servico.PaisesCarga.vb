Partial Public Class frm_Ordem_Servico

    ' The cargo-origin and cargo-destination country searches open the same three-column search
    ' form as the origin/destination country buttons; the frm_Nome suffix tells
    ' frm_PesqPadrao_Tres_Colunas which text box and label receive the chosen country.
    Private Sub btn_Pais_Origem_Carga_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pais_Origem_Carga.Click
        Try
            frm_Nome = Me.Name & "_Pais_Origem_Carga"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, frm_Nome, False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pais_Destino_Carga_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pais_Destino_Carga.Click
        Try
            frm_Nome = Me.Name & "_Pais_Destino_Carga"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, frm_Nome, False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
