' Opens the chart-of-accounts search for the debit account, first setting frm_Nome to this form's
' name plus "_Debito"; any exception goes to Trata_Erros with the method name.
Partial Public Class frm_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click
        Try
            '
            frm_Nome = Me.Name & "_Debito"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
