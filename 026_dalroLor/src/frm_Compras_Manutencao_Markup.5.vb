' Shows the markup pricing rule of the clicked grid row and its computed value, or a notice when
' the row's X_EDITOU cell is not 0.
Imports dalroLor.BD
Imports ADODB
Imports Mivorio.Empresarial.BD


Partial Public Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Pesquisa_MouseClick(sender As Object, e As MouseEventArgs) Handles dgv_Pesquisa.MouseClick
        Try

            ' With no rows there is no current row, so the handler stops before reading any cells.
            If (dgv_Pesquisa.RowCount <= 0) Then
                Exit Sub
            End If

            If dgv_Pesquisa.CurrentRow.Cells("X_EDITOU").Value = 0 Then

                If dgv_Pesquisa.CurrentRow.Cells("DS_REGRA_MARKUP").Value <> "" Then
                    lab_regra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_REGRA_MARKUP").Value
                Else
                    ' Blank rules fall back to dividing cost by the share left after taxes, fixed
                    ' expenses and profit; percentages summing to 40 give cost / 0.6.
                    lab_regra.Text = "Vlr_Custo / ((100 - (Pr_Icms_Venda + Pr_Pis_Venda + Pr_Cofins_Venda + Pr_Despesas_Fixas + Pr_Lucro_Estimado)) / 100)"
                End If

                ' Busca_Valor_Formula receives the rule text just displayed, so the value shown
                ' matches that rule.
                lab_regra_valor.Text = Busca_Valor_Formula(lab_regra.Text)

            Else
                lab_regra.Text = "VALOR ALTERADO PELA MANUTENÇÃO DE MARKUP. VERIFIQUE LOG PARA MAIS INFORMAÇÕES."
                lab_regra_valor.Text = ""
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
