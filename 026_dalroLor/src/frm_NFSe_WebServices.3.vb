' Re-runs the web service configuration each time the selected service changes.
Partial Public Class frm_NFSe_WebServices
    Inherits Form

    Private Sub cmb_Servico_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Servico.SelectedValueChanged

        Configura_WebServices()

    End Sub

End Class
