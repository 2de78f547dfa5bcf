' Computes each withheld tax amount by multiplying a base-value textbox by its percentage-rate
' textbox and writing the product into the matching amount textbox. The four routines share no
' state beyond the form's controls.
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    Private Sub CalcularValorIRRF()
        ' If either box is not numeric, the amount box keeps its previous text.
        If (IsNumeric(txt_VlBase_IRRF.Text) And (IsNumeric(txt_Aliquota_IRRF.Text))) Then
            ' For example, a base of 1000 and a rate of 1.5 give 1000 × 0.015 = 15.
            txt_VlIRRF.Text = CDbl(txt_VlBase_IRRF.Text) * (CDbl(txt_Aliquota_IRRF.Text) / 100)
        End If
    End Sub
    Private Sub CalcularValorPis()
        ' Same base-times-rate calculation for PIS.
        If (IsNumeric(txt_VlBase_PIS.Text) And (IsNumeric(txt_Aliquota_PIS.Text))) Then
            txt_VlPIS.Text = CDbl(txt_VlBase_PIS.Text) * (CDbl(txt_Aliquota_PIS.Text) / 100)
        End If
    End Sub
    Private Sub CalcularValorCofins()
        ' Same calculation for Cofins.
        If (IsNumeric(txt_VlBase_Cofins.Text) And (IsNumeric(txt_Aliquota_Cofins.Text))) Then
            txt_VlCofins.Text = CDbl(txt_VlBase_Cofins.Text) * (CDbl(txt_Aliquota_Cofins.Text) / 100)
        End If
    End Sub
    Private Sub CalcularValorCSLL()
        ' Same calculation for CSLL.
        If (IsNumeric(txt_VlBase_CSLL.Text) And (IsNumeric(txt_Aliquota_CSLL.Text))) Then
            txt_VlCSLL.Text = CDbl(txt_VlBase_CSLL.Text) * (CDbl(txt_Aliquota_CSLL.Text) / 100)
        End If
    End Sub

End Class
