' Switches the entity fields on or off from the grouping combo's choice: the first item turns them
' off and empties them, and any other item turns them back on.
Imports System.Data.SqlClient

Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Integracao_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

    Private Sub cmb_Agrupar_Saidas_Cupom_Fiscal_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedValueChanged

        If (cmb_Agrupar_Saidas_Cupom_Fiscal.SelectedIndex = 0) Then

            txt_Entidade.Enabled = False
            btn_Entidade.Enabled = False
            lbl_Entidade.Enabled = False
            lab_Entidade.Enabled = False

            ' Emptying both fields means a disabled entity row holds no leftover value.
            txt_Entidade.Text = ""
            lbl_Entidade.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "")
        Else
            ' Re-enabling brings back nothing cleared earlier, so the entity must be chosen again.
            txt_Entidade.Enabled = True
            btn_Entidade.Enabled = True
            lbl_Entidade.Enabled = True
            lab_Entidade.Enabled = True

        End If

    End Sub
End Class
