' Cleans up and formats the numeric fields of a quote item form, then recomputes two derived
' totals from the cleaned values. Any field whose text is not numeric first gets a default, so the
' CDbl conversions later in the routine have valid input. Quantity and unit prices are then
' formatted to configurable numbers of decimals, and most other totals and tax amounts get the
' "Standard" named format. The net item value is derived from the total and the discount, and the
' currency total is quantity times unit price. Any exception goes to Trata_Erros, and
' System.Reflection is imported so that report can name the running method.
Imports System.Reflection

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Only touches control text and form-level variables and returns nothing, so callers can run
    ''' it after any edit to bring the display back into a consistent shape.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            ' DoEvents lets the form repaint the status label before the work starts. Otherwise
            ' the "Aguarde" message might never be seen.
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' These defaults must run before any CDbl below, because CDbl throws on blank or
            ' non-numeric text. Every field falls back to 0 except quantity.
            If Not IsNumeric(lbl_NrAltura.Text) Then lbl_NrAltura.Text = 0
            If Not IsNumeric(lbl_NrLargura.Text) Then lbl_NrLargura.Text = 0
            If Not IsNumeric(lbl_NrMetro_Quadrado.Text) Then lbl_NrMetro_Quadrado.Text = 0
            If Not IsNumeric(lbl_NrMetro_Quadrado_Calculado.Text) Then lbl_NrMetro_Quadrado_Calculado.Text = 0
            If Not IsNumeric(txt_VlCusto.Text) Then txt_VlCusto.Text = 0
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then txt_VlUnitario_Moeda.Text = 0
            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then ed_VlTotal_Moeda.Text = 0
            If Not IsNumeric(lbl_NrMetro_Quadrado.Text) Then lbl_NrMetro_Quadrado.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            ' Quantity falls back to 1 rather than 0. With an empty quantity, the currency total
            ' computed later then equals one unit price instead of zero.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(txt_AliquotaIPI.Text) Then txt_AliquotaIPI.Text = 0
            If Not IsNumeric(txt_AliquotaICMS.Text) Then txt_AliquotaICMS.Text = 0
            If Not IsNumeric(ed_VLIPI.Text) Then ed_VLIPI.Text = 0
            If Not IsNumeric(ed_VLICMS.Text) Then ed_VLICMS.Text = 0
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0
            ' These three are form variables rather than controls, but they get the same
            ' non-numeric-to-zero treatment.
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then Pr_Maximo_Desconto_Usuario = 0
            If Not IsNumeric(Pr_Comissao_Item) Then Pr_Comissao_Item = 0
            If Not IsNumeric(Vl_Unitario_Condicao_Especial) Then Vl_Unitario_Condicao_Especial = 0
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMS.Text) Then ed_TotalVl_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMSSubst.Text) Then ed_TotalVl_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_IPI.Text) Then ed_TotalVl_IPI.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_VlTotal_Liquido.Text) Then ed_VlTotal_Liquido.Text = 0
            If Not IsNumeric(ed_VlTotal_Liquido_Item.Text) Then ed_VlTotal_Liquido_Item.Text = 0
            If Not IsNumeric(ed_VlFcpSt.Text) Then ed_VlFcpSt.Text = 0
            If Not IsNumeric(txt_ValorUnitarioSt.Text) Then txt_ValorUnitarioSt.Text = 0
            If Not IsNumeric(ed_VlTotal_Media_Lucro.Text) Then ed_VlTotal_Media_Lucro.Text = 0
            If Not IsNumeric(ed_VlTotal_Media_Margem.Text) Then ed_VlTotal_Media_Margem.Text = 0
            If Not IsNumeric(ed_PrTotal_Media_Margem.Text) Then ed_PrTotal_Media_Margem.Text = 0
            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then ed_ValorBaseImpostoSeletivo.Text = 0
            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then ed_ValorImpostoSeletivo.Text = 0
            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then ed_ValorBaseIbsCbs.Text = 0
            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then ed_ValorIbsMunicipal.Text = 0
            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then ed_ValorIbsEstadual.Text = 0
            If Not IsNumeric(ed_ValorCbs.Text) Then ed_ValorCbs.Text = 0

            ' Picks how many decimals quantity shows, from 0 to 7. Any other value leaves the text
            ' as typed. The extra # signs in the patterns do not change grouping, which still
            ' follows the culture's group size: with 3 decimals, 1234.5 becomes "1,234.500" under
            ' a culture that uses a comma and a dot.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' Whole-unit items override the decimal setting above, so 2.4 ends up as "2" whatever
            ' Numero_Casas_Decimais_Quantidade says.
            If X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' When the quantity box has focus, Shift+End is sent so the text from the caret to
                ' the end is selected after being rewritten.
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    SendKeys.Send("+{END}")
                End If
            End If

            ' Unit prices use their own decimal setting, separate from quantity. The same pattern
            ' is applied to the ST unit value, the suggested unit value, the ICMS ST difference
            ' and both unit prices, so all of them show the same precision. Values outside 0 to 7
            ' leave these untouched.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#0")
                    ' These two are variables, not controls, so they receive the formatted result
                    ' directly without a CDbl on the input.
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                Case 1
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#0.0")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#0.0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#0.0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                Case 2
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,##0.00")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,##0.00")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,##0.00")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                Case 3
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,###0.000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,###0.000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,###0.000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                Case 4
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,####0.0000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,####0.0000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,####0.0000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                Case 5
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#####0.00000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#####0.00000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#####0.00000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                Case 6
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,######0.000000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,######0.000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,######0.000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                Case 7
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#######0.0000000")
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#######0.0000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#######0.0000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
            End Select

            ' From here on, most amounts use the "Standard" named format, which groups thousands
            ' and shows two decimals.
            ed_VlTotal_Media_Lucro.Text = Format(ed_VlTotal_Media_Lucro.Text, "Standard")
            ed_VlTotal_Media_Margem.Text = Format(ed_VlTotal_Media_Margem.Text, "Standard")
            ed_PrTotal_Media_Margem.Text = Format(ed_PrTotal_Media_Margem.Text, "Standard")
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            txt_AliquotaICMS.Text = Format(txt_AliquotaICMS.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            ' The discount percentage keeps at least two decimals and at most seven, so 12.5 shows
            ' as "12.50" while 3.1234567 keeps all its digits.
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "#,##0.00#####")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_ICMS.Text = Format(ed_TotalVl_ICMS.Text, "Standard")
            ed_TotalVl_ICMSSubst.Text = Format(ed_TotalVl_ICMSSubst.Text, "Standard")
            ed_TotalVl_IPI.Text = Format(ed_TotalVl_IPI.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ' Cost always shows five decimals, regardless of the unit price decimal setting.
            txt_VlCusto.Text = Format(CDbl(txt_VlCusto.Text), "#,#####0.00000")

            ' Net item value is the total minus the discount, never below zero. With a total of
            ' 100 and a discount of 15 it is 85. A discount of 120, or a discount equal to the
            ' total, gives 0. With no discount, the total is copied as is.
            If CDbl(txt_VlDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > CDbl(txt_VlDesconto.Text) Then
                    ' ed_VlTotal has not been reformatted yet at this point, so its current text
                    ' is read through CDbl.
                    ed_VlTotal_Liquido_Item.Text = CDbl(ed_VlTotal.Text) - CDbl(txt_VlDesconto.Text)
                Else
                    ed_VlTotal_Liquido_Item.Text = 0
                End If
            Else
                ed_VlTotal_Liquido_Item.Text = ed_VlTotal.Text
            End If

            ' The net value is formatted only after it is computed, so the subtraction above works
            ' on plain numbers rather than on formatted text.
            ed_VlTotal_Liquido_Item.Text = Format(ed_VlTotal_Liquido_Item.Text, "Standard")

            ed_VlTotal_Liquido.Text = Format(ed_VlTotal_Liquido.Text, "Standard")
            ed_VLICMS.Text = Format(ed_VLICMS.Text, "Standard")
            ed_VLIPI.Text = Format(ed_VLIPI.Text, "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ' The commission percentage variable is stored back as formatted text, like the other
            ' form variables.
            Pr_Comissao_Item = Format(Pr_Comissao_Item, "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ' The currency total is recomputed from the values already rounded above, so it
            ' matches what the user sees. A quantity of 2 and a currency unit price of 10.50 give
            ' 21, shown as 21.00 after the next line.
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")
            ed_VlFcpSt.Text = Format(ed_VlFcpSt.Text, "Standard")

            ' Tax bases and tax values get the same "Standard" formatting as the other totals.
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")

            ' The status only returns to "Pronto." when every step succeeds. After an exception,
            ' the "Aguarde" text stays on screen.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error report joins the exception message with the name of the running method,
            ' read by reflection, and the form name. The last argument is Nothing.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
