' When the Vincular_Produtos_Semelhantes click fires, the form passes
' frm_Compras_Markup_Vincular_Produtos_Semelhantes to Centra_Pesquisa, but only if dgv_Pesquisa
' has rows.
Partial Public Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    Private Sub Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles Vincular_Produtos_Semelhantes.Click
        'Vincular Produtos Semelhantes

        If dgv_Pesquisa.RowCount > 0 Then
            ' Reached only when dgv_Pesquisa has at least one row, so a click on an empty grid
            ' does nothing.
            Centra_Pesquisa(frm_Compras_Markup_Vincular_Produtos_Semelhantes, "", False, False)
        End If

    End Sub

End Class
