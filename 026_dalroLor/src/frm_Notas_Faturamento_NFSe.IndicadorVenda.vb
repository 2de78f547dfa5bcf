' Opens the entity search, titled for salespeople, with frm_Nome set to this form's name plus
' "_Vendedor_Indicador_Venda". That value differs from the plain form name the city search uses.
' Errors go to Trata_Erros.
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>Pesquisa do vendedor indicador da venda (como na nota de venda).</summary>
    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Indicador_Venda.Click
        Try
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
