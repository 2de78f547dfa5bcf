' Lets the user pick an Agrotoxico in a modal FrmAgrotoxico dialog and writes its idAgrotoxico
' into txtAgrotoxicoCidasc.
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.Cidasc
Imports Mivorio.Empresarial.Persistencia

Partial Public Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_codigoAgrotoxico.Click
        Dim objAgrotoxico = New FrmAgrotoxico
        Try
            objAgrotoxico.ShowDialog()
            Dim agrotoxicoSelecionado As Mivorio.Empresarial.Dominio.Entidades.Cidasc.Agrotoxico = objAgrotoxico.ObterAgrotoxico()

            ' Nothing means no selection was made, so the text box keeps its current value.
            If IsNothing(agrotoxicoSelecionado) Then
                Exit Sub
            End If

            txtAgrotoxicoCidasc.Text = CStr(agrotoxicoSelecionado.idAgrotoxico)
        Finally
            ' Runs even on the early Exit Sub, because a form shown with ShowDialog is not
            ' disposed when it closes.
            objAgrotoxico.Dispose()
        End Try
    End Sub

End Class
