' Cleans up and formats the numeric fields of the item entry form: any field whose text is not a
' number is reset to a default, and each value is then rewritten as text with a set number of
' decimals. Quantities follow Numero_Casas_Decimais_Quantidade and unit prices follow
' Numero_Casas_Decimais_Vl_Unitario. When X_Unidade_Inteira is set, quantities are forced to whole
' numbers. Rates and tax totals use the two-decimal Standard format, and the foreign-currency
' total is recomputed last. The order matters: the resets come before any CDbl call, and the
' formatting comes before the final multiplication. System.Reflection is imported only so the
' error handler can report the method name.
Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only on the form's own controls and fields, so it can be called at any point to tidy
    ''' the display. Calling it twice gives the same text, because every value it writes is itself
    ''' numeric and passes the guards on the next run.
    ''' </summary>
    Private Sub Formata_Campos()

        ' Any conversion or formatting failure jumps straight to the handler at the end. Every
        ' field after the failing one is then left as it was.
        Try

            ' DoEvents lets the status bar repaint before the long run of assignments, so the wait
            ' message is actually visible.
            st_Status.Text = "Aguarde... " &
                             "Formatando Campos."
            Call Application.DoEvents()

            ' These guards must come first. CDbl in the formatting blocks below throws on
            ' non-numeric or blank text, so each field is given a numeric fallback before it is
            ' read.
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then txt_VlUnitario_Moeda.Text = 0
            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then ed_VlTotal_Moeda.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            ' Quantity falls back to 1 rather than 0, so a blank quantity counts as one unit. The
            ' currency total at the end then equals the unit price instead of zero.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(txt_NrQuantidade_Entregue.Text) Then txt_NrQuantidade_Entregue.Text = 0
            If Not IsNumeric(txt_AliquotaIPI.Text) Then txt_AliquotaIPI.Text = 0
            If Not IsNumeric(txt_PrReducao.Text) Then txt_PrReducao.Text = 0
            If Not IsNumeric(txt_PrReducaoST.Text) Then txt_PrReducaoST.Text = 0
            If Not IsNumeric(txt_PrComissao.Text) Then txt_PrComissao.Text = 0
            If Not IsNumeric(txt_Aliquota_ICMS.Text) Then txt_Aliquota_ICMS.Text = 0
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0
            If Not IsNumeric(txt_PrMargem_ST.Text) Then txt_PrMargem_ST.Text = 0
            If Not IsNumeric(txt_AliquotaICMS_ST.Text) Then txt_AliquotaICMS_ST.Text = 0
            If Not IsNumeric(lbl_VlUnitario_Convertido.Text) Then lbl_VlUnitario_Convertido.Text = 0
            If Not IsNumeric(lbl_NrQuantidade_Convertida.Text) Then lbl_NrQuantidade_Convertida.Text = 0
            ' This is a form-level value, not a control, and is reset in the same way when it does
            ' not hold a number. Nothing else in this method reads it.
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then Pr_Maximo_Desconto_Usuario = 0
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMS.Text) Then ed_TotalVl_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMSSubst.Text) Then ed_TotalVl_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_IPI.Text) Then ed_TotalVl_IPI.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMS.Text) Then ed_TotalVlBase_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMSSubst.Text) Then ed_TotalVlBase_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_Cofins.Text) Then ed_TotalVl_Cofins.Text = 0
            If Not IsNumeric(ed_TotalVlFUST.Text) Then ed_TotalVlFUST.Text = 0
            If Not IsNumeric(ed_TotalVlFunttel.Text) Then ed_TotalVlFunttel.Text = 0
            If Not IsNumeric(ed_TotalVl_PIS.Text) Then ed_TotalVl_PIS.Text = 0
            If Not IsNumeric(ed_VlTotal_Liquido.Text) Then ed_VlTotal_Liquido.Text = 0
            If Not IsNumeric(ed_TotalVl_Desconto.Text) Then ed_TotalVl_Desconto.Text = 0
            If Not IsNumeric(txt_ValorUnitarioSt.Text) Then txt_ValorUnitarioSt.Text = 0
            ' The selective-tax, IBS/CBS and reversal fields get the same zero fallback, so the
            ' Standard formatting further down never receives text that is not a number.
            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then ed_ValorBaseImpostoSeletivo.Text = 0
            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then ed_ValorImpostoSeletivo.Text = 0
            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then ed_ValorBaseIbsCbs.Text = 0
            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then ed_ValorIbsMunicipal.Text = 0
            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then ed_ValorIbsEstadual.Text = 0
            If Not IsNumeric(ed_ValorCbs.Text) Then ed_ValorCbs.Text = 0
            If Not IsNumeric(txtEstornoIBS.Text) Then txtEstornoIBS.Text = 0
            If Not IsNumeric(txtEstornoCBS.Text) Then txtEstornoCBS.Text = 0

            ' Supports 0 to 7 decimals for quantity. Any other value matches no case, and the
            ' three quantity fields then keep their text unformatted.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#0")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#0")
                Case 1
                    ' A comma between digit placeholders turns on digit grouping. The extra #
                    ' signs in the larger patterns do not change the group size, so the cases
                    ' differ only in their fixed decimals. For example, 1234.5 becomes "1,234.500"
                    ' under case 3 in a culture that uses comma and dot.
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,#0.0")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,##0.00")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,###0.000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,####0.0000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,#####0.00000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,######0.000000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
                    txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "#,#######0.0000000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#######0.0000000")
            End Select

            ' Runs after the decimal formatting and overrides it. With whole units, a quantity of
            ' 2.6 shown as "2.600" is rounded to "3", whatever the decimal setting.
            If X_Unidade_Inteira = True Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' Rewriting Text moves the caret, so when the user is in the quantity box a
                ' Shift+End keystroke is queued. This selects from the caret to the end, so the
                ' next typed digits replace the rewritten value.
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    Call SendKeys.Send("+{END}")
                End If
            End If

            ' The delivered and converted quantities are rounded to integers in the same way, but
            ' no selection is sent for them.
            If X_Unidade_Inteira = True Then
                txt_NrQuantidade_Entregue.Text = Format(CDbl(txt_NrQuantidade_Entregue.Text), "0")
            End If

            If X_Unidade_Inteira = True Then
                lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "0")
            End If

            ' Unit-price fields follow their own decimal setting, from 0 to 7. Any other value
            ' leaves all six targets untouched.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#0")
                    ' These two form-level values are rounded to the same number of decimals as
                    ' the unit-price boxes. Format returns text, which is stored back into each
                    ' variable.
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#0")
                Case 1
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#0.0")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#0.0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#0.0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#0.0")
                Case 2
                    ' Only in the two-decimal case do the ST unit value and the two variables go
                    ' through FormatNumber, which applies the regional grouping defaults. The
                    ' other three boxes use the explicit "#,##0.00" pattern.
                    txt_ValorUnitarioSt.Text = FormatNumber(CDbl(txt_ValorUnitarioSt.Text), 2)
                    valorUnitarioSugerido = FormatNumber(CDbl(valorUnitarioSugerido), 2)
                    valorDiferencaIcmsSt = FormatNumber(CDbl(valorDiferencaIcmsSt), 2)
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,##0.00")
                Case 3
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,###0.000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,###0.000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,###0.000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,###0.000")
                Case 4
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,####0.0000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,####0.0000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,####0.0000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,####0.0000")
                Case 5
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#####0.00000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#####0.00000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#####0.00000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#####0.00000")
                Case 6
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,######0.000000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,######0.000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,######0.000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,######0.000000")
                Case 7
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#######0.0000000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#######0.0000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#######0.0000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")
            End Select

            ' "Standard" is a named format that gives grouped digits with two decimals, so 1234.5
            ' shows as "1,234.50" in a comma-and-dot culture. Rates and totals therefore always
            ' show two decimals, whatever the unit-price setting.
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            ' The two reduction percentages are the exception and keep four fixed decimals. For
            ' example, 33.33333 is shown as "33.3333".
            txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,####0.0000")
            txt_PrReducaoST.Text = Format(CDbl(txt_PrReducaoST.Text), "#,####0.0000")
            txt_PrMargem_ST.Text = Format(txt_PrMargem_ST.Text, "Standard")
            txt_AliquotaICMS_ST.Text = Format(txt_AliquotaICMS_ST.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_ICMS.Text = Format(ed_TotalVl_ICMS.Text, "Standard")
            ed_TotalVl_ICMSSubst.Text = Format(ed_TotalVl_ICMSSubst.Text, "Standard")
            ed_TotalVl_IPI.Text = Format(ed_TotalVl_IPI.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalVlBase_ICMS.Text = Format(ed_TotalVlBase_ICMS.Text, "Standard")
            ed_TotalVlBase_ICMSSubst.Text = Format(ed_TotalVlBase_ICMSSubst.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            txt_Aliquota_ICMS.Text = Format(txt_Aliquota_ICMS.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            ed_TotalVl_PIS.Text = Format(ed_TotalVl_PIS.Text, "Standard")
            ed_TotalVl_Cofins.Text = Format(ed_TotalVl_Cofins.Text, "Standard")
            ed_TotalVlFUST.Text = Format(ed_TotalVlFUST.Text, "Standard")
            ed_TotalVlFunttel.Text = Format(ed_TotalVlFunttel.Text, "Standard")
            ed_VlTotal_Liquido.Text = Format(ed_VlTotal_Liquido.Text, "Standard")
            ed_TotalVl_Desconto.Text = Format(ed_TotalVl_Desconto.Text, "Standard")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
            txtEstornoIBS.Text = Format(txtEstornoIBS.Text, "Standard")
            txtEstornoCBS.Text = Format(txtEstornoCBS.Text, "Standard")
            ' The main total is only reformatted here, not recalculated. Its value comes from
            ' whatever code last set it.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")

            ' Reached only when every step succeeds. After an error the status bar keeps the
            ' "Formatando Campos" message.
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Passes the exception text, with the current method's name found through reflection
            ' and the form's Name, to the shared error routine. Nothing is re-thrown to the
            ' caller.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

End Class
