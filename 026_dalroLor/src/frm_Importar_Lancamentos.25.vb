' Asks for confirmation when an entry imported from a purchase order is given a payment method
' other than the order's; declining restores the order's payment method code, and accepting marks
' that new installments are to be created.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorios.Repositorios
Imports Mivorio.IntegracaoContabil
Imports Mivorio.Empresarial.UI.Conversores

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    Private Sub lbl_FrPagto_TextChanged(sender As Object, e As EventArgs) Handles lbl_FrPagto.TextChanged
        ' While the flag is True this prompt is skipped, so an accepted change is not asked about
        ' again.
        If lbl_FrPagto.Text <> "FORMA DE PAGAMENTO" AndAlso lbl_FrPagto.Text <> "" AndAlso cmb_Tipo.Text = "ORDEM DE COMPRA" AndAlso codigoFormaPagamentoOrdemCompra <> txt_FrPagto.Text AndAlso lancarNovasParcelasNotaEntrada = False Then
            If MsgBox("A alteração da forma de pagamento irá gerar parcelamento diferente ao da ordem de compra. Deseja prosseguir?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                txt_FrPagto.Text = codigoFormaPagamentoOrdemCompra
                lancarNovasParcelasNotaEntrada = False
                Exit Sub
            Else
                lancarNovasParcelasNotaEntrada = True
            End If
        End If
    End Sub
End Class
