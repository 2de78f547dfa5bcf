' Opens the shared entity search from a button, and turns the entity inputs on or off from the
' fiscal-receipt grouping choice. Grouping index 0 disables them, blanks the code and description,
' and clears the error on the code box.
Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' Set before Centra_Pesquisa runs, so the form name is already stored when the search
            ' opens.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, Me.Name)
        Catch ex As Exception
            ' Any failure, including one raised inside the search, goes to Trata_Erros with the
            ' method name appended after the separator.
            Call Trata_Erros(ex.Message & Simbolo_Barra_Euclydiana & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub cmb_Agrupar_Saidas_Cupom_Fiscal_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedValueChanged
        If Me.cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0 Then
            txt_Entidade.Enabled = False
            btn_Entidade.Enabled = False
            lbl_Entidade.Enabled = False
            lab_Entidade.Enabled = False
            txt_Entidade.Text = ""
            lbl_Entidade.Text = ""
            Call Provider_Erro(Variaveis.ErrorProvider, txt_Entidade, "")
        Else
            txt_Entidade.Enabled = True
            btn_Entidade.Enabled = True
            lbl_Entidade.Enabled = True
            lab_Entidade.Enabled = True
        End If
    End Sub

End Class
