' Handles the biodiesel, diesel A and IBS/CBS text boxes. The diesel A box's focus events go to
' ComFocus and SemFocus, and its keystrokes are filtered through NumerosD. Validating any of the
' five boxes runs Formata_Campos. The two percentage handlers skip this while the text equals
' txt_DescCampo and report exceptions through Trata_Erros.
Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Private Sub txt_PercentualBiodiesel_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PercentualBiodiesel.Validating
        Try
            ' While the box's text equals txt_DescCampo, Formata_Campos is not run on leaving it.
            If txt_PercentualBiodiesel.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            ' Reflection appends this handler's own name, so the error report shows which event
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtPercentualDiesel_A_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PercentualDieselA.GotFocus
        ComFocus(Me, txt_PercentualDieselA, "% Diesel A.", 1)
    End Sub

    Private Sub ttxt_PercentualDiesel_A_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PercentualDieselA.LostFocus
        SemFocus(Me, txt_PercentualDieselA, 1)
    End Sub

    Private Sub txt_PercentualDiesel_A_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PercentualDieselA.KeyPress
        ' NumerosD gets the typed key's character code and the active control's current text,
        ' which is this box while it has focus. Its result replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PercentualDiesel_A_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PercentualDieselA.Validating
        Try
            If txt_PercentualDieselA.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtRemIbs_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRemIbs.Validating
        ' These three handlers have no Try block and no txt_DescCampo check, so an exception from
        ' Formata_Campos leaves the event unhandled here.
        Formata_Campos()
    End Sub

    Private Sub txtRemCbs_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRemCbs.Validating
        Formata_Campos()
    End Sub

    Private Sub txtIbsSujeitoRetencao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtIbsSujeitoRetencao.Validating
        Formata_Campos()
    End Sub
End Class
