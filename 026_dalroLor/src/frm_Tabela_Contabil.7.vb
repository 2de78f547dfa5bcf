' Keeps the "7 - Custos Agregados" option in the debit and credit origin lists in step with the
' chosen usage, and marks both lists with an error when only one of them uses that option.
' Choosing "4 - Ordem de Produção" adds the option to both lists; any other usage resets and
' removes it. Leaving either origin list re-runs one shared pairing check.
Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    Private Sub cmb_PermitirUtilizar_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_PermitirUtilizar.SelectedIndexChanged
        ' These flags are read before any change, so the option is never added twice and Remove
        ' runs only when the option is present.
        Dim bol_Debito_Possui = cmb_Origem_Debito.Items.Contains("7 - Custos Agregados")
        Dim bol_Credito_Possui = cmb_Origem_Credito.Items.Contains("7 - Custos Agregados")


        If cmb_PermitirUtilizar.Text = "4 - Ordem de Produção" Then
            If Not bol_Debito_Possui Then cmb_Origem_Debito.Items.Add("7 - Custos Agregados")
            If Not bol_Credito_Possui Then cmb_Origem_Credito.Items.Add("7 - Custos Agregados")
        Else

            ' A list showing the option is reset to its first item before removal, so it never
            ' shows a value no longer in its items; this needs at least one item in the list.
            If cmb_Origem_Debito.Text = "7 - Custos Agregados" Then cmb_Origem_Debito.SelectedIndex = 0
            If cmb_Origem_Credito.Text = "7 - Custos Agregados" Then cmb_Origem_Credito.SelectedIndex = 0

            If bol_Debito_Possui Then cmb_Origem_Debito.Items.Remove("7 - Custos Agregados")
            If bol_Credito_Possui Then cmb_Origem_Credito.Items.Remove("7 - Custos Agregados")

        End If

    End Sub

    Private Sub cmb_Origem_Debito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmb_Origem_Debito.Validating

        ' The event is never cancelled, so focus can still leave while the error icon shows.
        ValidarRegraCustoAgregadoCamposDeOrigem()

    End Sub


    Private Sub cmb_Origem_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmb_Origem_Credito.Validating

        ValidarRegraCustoAgregadoCamposDeOrigem()

    End Sub


    Private Sub ValidarRegraCustoAgregadoCamposDeOrigem()

        ' The pair is valid when both origins use the option or neither does; for example, debit
        ' on the option with credit on any other origin falls to the error branch.
        If (cmb_Origem_Debito.Text = "7 - Custos Agregados" AndAlso cmb_Origem_Credito.Text = "7 - Custos Agregados") OrElse (cmb_Origem_Debito.Text <> "7 - Custos Agregados" AndAlso cmb_Origem_Credito.Text <> "7 - Custos Agregados") Then
            ' An empty message clears any icon set by an earlier check.
            Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem_Debito, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem_Credito, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem_Debito, "7 - Custos Agregados deve ser usada em ambas as origens.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem_Credito, "7 - Custos Agregados deve ser usada em ambas as origens.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

    End Sub


    Private Sub btnVincularTabelaContabil_Click(sender As System.Object, e As System.EventArgs) Handles btnVincularTabelaContabil.Click

        Call CentraMDIFilho(frm_Principal, frm_Vincular_Tabela_Contabil_Natureza_Estoque, 10)

    End Sub


End Class
