' Recomputes an import pre-cost estimate from the values typed into the form and writes every
' result back into the same text boxes, formatted for display. The fields act as shared state.
' Each step parses text that an earlier step has just written, so moving a line changes which
' value the next formula sees. Non-numeric inputs are first reset to zero. Then come the goods and
' freight totals, duties, the PIS/COFINS gross-up factor, the ICMS base, and the unit costs.
' Formatting comes last, driven by the configured decimal places, with any exception sent to
' Trata_Erros.
Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads and writes only the form's text boxes, the
    ''' IPI combo and the two decimal-place settings. Because the next call parses the text this
    ''' call formats, each run starts from the rounded, displayed values of the previous one.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status bar repaint before the long block of work. It also processes any
            ' other pending window messages at this point.
            Application.DoEvents()

            ' Any field that IsNumeric rejects, including an empty box, becomes "0", so every
            ' later CDbl can parse it. Text with group separators in the current culture passes
            ' IsNumeric, so values this method formatted earlier are kept.
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then txt_VlUnitario_Moeda.Text = 0
            If Not IsNumeric(txt_VlFrete_Internacional.Text) Then txt_VlFrete_Internacional.Text = 0
            If Not IsNumeric(txt_VlFrete_Nacional.Text) Then txt_VlFrete_Nacional.Text = 0
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(txt_VlTotal.Text) Then txt_VlTotal.Text = 0
            If Not IsNumeric(txt_VlTotal_Moeda.Text) Then txt_VlTotal_Moeda.Text = 0
            If Not IsNumeric(txt_PrII.Text) Then txt_PrII.Text = 0
            If Not IsNumeric(txt_VlII.Text) Then txt_VlII.Text = 0
            If Not IsNumeric(txt_PrIPI.Text) Then txt_PrIPI.Text = 0
            If Not IsNumeric(txt_VlIPI.Text) Then txt_VlIPI.Text = 0
            If Not IsNumeric(txt_VlDespesas_Bancarias.Text) Then txt_VlDespesas_Bancarias.Text = 0
            If Not IsNumeric(txt_VlSeguro.Text) Then txt_VlSeguro.Text = 0
            If Not IsNumeric(txt_VlLicenca_Importacao.Text) Then txt_VlLicenca_Importacao.Text = 0
            If Not IsNumeric(txt_PrCorretagem.Text) Then txt_PrCorretagem.Text = 0
            If Not IsNumeric(txt_VlCorretagem.Text) Then txt_VlCorretagem.Text = 0
            If Not IsNumeric(txt_VlLocacao.Text) Then txt_VlLocacao.Text = 0
            If Not IsNumeric(txt_Despesas_DPF.Text) Then txt_Despesas_DPF.Text = 0
            If Not IsNumeric(txt_VlDespesas_Alfandega.Text) Then txt_VlDespesas_Alfandega.Text = 0
            If Not IsNumeric(txt_VlAFRMM.Text) Then txt_VlAFRMM.Text = 0
            If Not IsNumeric(txt_VlComissao.Text) Then txt_VlComissao.Text = 0
            If Not IsNumeric(txt_VlArmazenagem.Text) Then txt_VlArmazenagem.Text = 0
            If Not IsNumeric(txt_VlTHC.Text) Then txt_VlTHC.Text = 0
            If Not IsNumeric(txt_VlTaxa_Exped.Text) Then txt_VlTaxa_Exped.Text = 0
            If Not IsNumeric(txt_VlTaxa_Siscomex.Text) Then txt_VlTaxa_Siscomex.Text = 0
            If Not IsNumeric(txt_VlLiberacao.Text) Then txt_VlLiberacao.Text = 0
            If Not IsNumeric(txt_VlTotal_Sem_ICMS.Text) Then txt_VlTotal_Sem_ICMS.Text = 0
            If Not IsNumeric(txt_PrICMS.Text) Then txt_PrICMS.Text = 0
            If Not IsNumeric(txt_VlICMS.Text) Then txt_VlICMS.Text = 0
            If Not IsNumeric(txt_VlTransferencia_Credito_ICMS.Text) Then txt_VlTransferencia_Credito_ICMS.Text = 0
            If Not IsNumeric(txt_VlCusto_Unitario.Text) Then txt_VlCusto_Unitario.Text = 0
            If Not IsNumeric(txt_VlCusto_Unitario_Moeda.Text) Then txt_VlCusto_Unitario_Moeda.Text = 0
            If Not IsNumeric(txt_PrCofins.Text) Then txt_PrCofins.Text = 0
            If Not IsNumeric(txt_VlCofins.Text) Then txt_VlCofins.Text = 0
            If Not IsNumeric(txt_PrPis.Text) Then txt_PrPis.Text = 0
            If Not IsNumeric(txt_VlPis.Text) Then txt_VlPis.Text = 0
            If Not IsNumeric(txt_VlOutras.Text) Then txt_VlOutras.Text = 0
            If Not IsNumeric(txt_VlBase_Pis_Cofins.Text) Then txt_VlBase_Pis_Cofins.Text = 0
            If Not IsNumeric(txt_VlBase_ICMS.Text) Then txt_VlBase_ICMS.Text = 0
            If Not IsNumeric(txt_VlFrete_Interno.Text) Then txt_VlFrete_Interno.Text = 0
            If Not IsNumeric(txt_PrICMS_Debito.Text) Then txt_PrICMS_Debito.Text = 0
            If Not IsNumeric(txt_VlICMS_Debito.Text) Then txt_VlICMS_Debito.Text = 0
            If Not IsNumeric(txt_VlCredito_Transferencia.Text) Then txt_VlCredito_Transferencia.Text = 0
            If Not IsNumeric(txt_VlServicos_Terceiros.Text) Then txt_VlServicos_Terceiros.Text = 0

            ' Foreign-currency goods total is quantity times foreign unit price, e.g. 10 × 12.50 =
            ' 125.00.
            txt_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)

            ' Converted at the exchange rate: 125.00 × 5.20 = 650.00.
            txt_VlTotal.Text = CDbl(txt_VlTotal_Moeda.Text) * CDbl(txt_VlCotacao.Text)

            ' Only a positive international freight replaces national freight with its converted
            ' amount. Otherwise the national freight the user typed is kept.
            If CDbl(txt_VlFrete_Internacional.Text) > 0 Then
                txt_VlFrete_Nacional.Text = CDbl(txt_VlFrete_Internacional.Text) * CDbl(txt_VlCotacao.Text)
            End If

            ' VlTotal now means goods plus freight, e.g. 650.00 + 10 × 5.20 = 702.00. Every
            ' percentage below is taken on this freight-inclusive figure.
            txt_VlTotal.Text = CDbl(txt_VlTotal.Text) + CDbl(txt_VlFrete_Nacional.Text)

            ' Brokerage is a percentage of the freight-inclusive total: 702.00 × 1.5 / 100 =
            ' 10.53.
            txt_VlCorretagem.Text = CDbl(txt_VlTotal.Text) * CDbl(txt_PrCorretagem.Text) / 100

            ' Customs expenses are always overwritten with the sum of these seven charges, so a
            ' value typed directly into that box does not survive.
            txt_VlDespesas_Alfandega.Text = CDbl(txt_VlAFRMM.Text) + CDbl(txt_VlComissao.Text) + CDbl(txt_VlArmazenagem.Text) + CDbl(txt_VlTHC.Text) + CDbl(txt_VlTaxa_Exped.Text) + CDbl(txt_VlTaxa_Siscomex.Text) + CDbl(txt_VlLiberacao.Text)

            ' When the total is zero, IPI and II drop to zero, while the guarded ICMS base and ICMS
            ' steps further below skip the assignment and keep their earlier values.
            If CDbl(txt_VlTotal.Text) > 0 Then
                txt_VlIPI.Text = CDbl(txt_VlTotal.Text) * CDbl(txt_PrIPI.Text) / 100
                txt_VlII.Text = CDbl(txt_VlTotal.Text) * CDbl(txt_PrII.Text) / 100
            Else
                txt_VlIPI.Text = 0
                txt_VlII.Text = 0
            End If

            ' Cost before ICMS adds the total, fees, II and brokerage, plus the typed ICMS debit
            ' and third-party services, then subtracts the transfer credit. IPI, PIS, COFINS and
            ' ICMS are not part of this sum.
            txt_VlTotal_Sem_ICMS.Text = CDbl(txt_VlTotal.Text) + CDbl(txt_VlDespesas_Bancarias.Text) + CDbl(txt_VlSeguro.Text) + CDbl(txt_VlLicenca_Importacao.Text) + CDbl(txt_VlLocacao.Text) + CDbl(txt_VlDespesas_Alfandega.Text) + CDbl(txt_VlII.Text) + CDbl(txt_VlOutras.Text) + CDbl(txt_VlCorretagem.Text) + CDbl(txt_Despesas_DPF.Text) + CDbl(txt_VlFrete_Interno.Text) + CDbl(txt_VlICMS_Debito.Text) + CDbl(txt_VlServicos_Terceiros.Text) - CDbl(txt_VlCredito_Transferencia.Text)

            ' Only index 1 adds IPI to the cost. Any other index, including -1 when nothing is
            ' selected, leaves it out.
            If cmb_Somar_IPI_Custo.SelectedIndex = 1 Then
                txt_VlTotal_Sem_ICMS.Text = CDbl(txt_VlTotal_Sem_ICMS.Text) + CDbl(txt_VlIPI.Text)
            End If

            ' The factor is (1 + ICMS·(II + IPI·(1+II))) / ((1 − COFINS − PIS)·(1 − ICMS)), with
            ' rates as fractions. For ICMS 18%, II 14%, IPI 10%, COFINS 9.65% and PIS 2.1%, the
            ' numerator is 1 + 0.18·(0.14 + 0.114) = 1.04572. The denominator is 0.8825·0.82 =
            ' 0.72365, which gives X ≈ 1.445064.
            Dim mVariavel_X As String = (1 + (CDbl(txt_PrICMS.Text) / 100) * ((CDbl(txt_PrII.Text) / 100) + ((CDbl(txt_PrIPI.Text) / 100) * (1 + (CDbl(txt_PrII.Text) / 100))))) / ((1 - (CDbl(txt_PrCofins.Text) / 100) - (CDbl(txt_PrPis.Text) / 100)) * (1 - (CDbl(txt_PrICMS.Text) / 100)))

            mVariavel_X = Format(CDbl(mVariavel_X), "#,######0.000000")
            lbl_Variavel_X.Text = "Variável X: " & mVariavel_X

            ' PIS/COFINS base is the total times X, e.g. 702.00 × 1.445064 ≈ 1,014.43.
            txt_VlBase_Pis_Cofins.Text = CDbl(txt_VlTotal.Text) * CDbl(mVariavel_X)

            ' When the base is not positive, PIS and COFINS keep their earlier values instead of
            ' dropping to zero.
            If CDbl(txt_VlBase_Pis_Cofins.Text) > 0 Then
                ' With the figures above, PIS is 1,014.43 × 2.1% ≈ 21.30 and COFINS is 1,014.43 ×
                ' 9.65% ≈ 97.89.
                txt_VlPis.Text = CDbl(txt_VlBase_Pis_Cofins.Text) * CDbl(txt_PrPis.Text) / 100
                txt_VlCofins.Text = CDbl(txt_VlBase_Pis_Cofins.Text) * CDbl(txt_PrCofins.Text) / 100
            End If

            If CDbl(txt_VlTotal.Text) > 0 Then
                ' Gross-up so ICMS sits inside its own base: a sum of 1,000.00 at 18% gives 1,000
                ' / 0.82 = 1,219.51, whose ICMS of 219.51 leaves exactly 1,000.00. VlPis and
                ' VlCofins are read here after the step above has recomputed them. VlTotal
                ' already includes the converted freight.
                txt_VlBase_ICMS.Text = (CDbl(txt_VlTotal.Text) + CDbl(txt_VlPis.Text) + CDbl(txt_VlCofins.Text) + CDbl(txt_VlIPI.Text) + CDbl(txt_VlII.Text) + CDbl(txt_VlDespesas_Alfandega.Text)) / (1 - (CDbl(txt_PrICMS.Text) / 100))
            End If

            ' ICMS is the grossed-up base times the rate. When the base is not positive, the
            ' earlier ICMS value stays.
            If CDbl(txt_VlBase_ICMS.Text) > 0 Then
                txt_VlICMS.Text = CDbl(txt_VlBase_ICMS.Text) * CDbl(txt_PrICMS.Text) / 100
            End If

            If CDbl(txt_VlTotal_Sem_ICMS.Text) > 0 AndAlso CDbl(txt_NrQuantidade.Text) <> 0 Then
                ' Only a positive cost total with a nonzero quantity is divided by the quantity;
                ' otherwise the previous unit cost stays.
                txt_VlCusto_Unitario.Text = CDbl(txt_VlTotal_Sem_ICMS.Text) / CDbl(txt_NrQuantidade.Text)
            End If

            ' Converts the unit cost back to foreign currency, e.g. 150.00 / 5.20 ≈ 28.846154. The
            ' rate check avoids a division by zero, and when either check fails the old foreign
            ' unit cost stays.
            If CDbl(txt_VlCusto_Unitario.Text) > 0 AndAlso CDbl(txt_VlCotacao.Text) <> 0 Then
                txt_VlCusto_Unitario_Moeda.Text = CDbl(txt_VlCusto_Unitario.Text) / CDbl(txt_VlCotacao.Text)
            End If

            ' Values 0 to 7 choose that many decimals, and every pattern except the 0 case also
            ' adds group separators. Any other setting leaves the quantity text exactly as the
            ' user typed it.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7 : txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' Unit prices are never calculated here. Both the local and the foreign price are only
            ' zero-filled and formatted with the same decimal count.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")

                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")

                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")

                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")

                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")

                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")

                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")

                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
            End Select

            ' The "Standard" format shows two decimals with group separators. Since this runs
            ' after all arithmetic, the rounding only affects what the next call will parse.
            txt_VlFrete_Interno.Text = Format(txt_VlFrete_Interno.Text, "Standard")
            txt_PrICMS_Debito.Text = Format(txt_PrICMS_Debito.Text, "Standard")
            txt_VlICMS_Debito.Text = Format(txt_VlICMS_Debito.Text, "Standard")
            txt_VlCredito_Transferencia.Text = Format(txt_VlCredito_Transferencia.Text, "Standard")
            txt_VlServicos_Terceiros.Text = Format(txt_VlServicos_Terceiros.Text, "Standard")
            txt_VlBase_ICMS.Text = Format(txt_VlBase_ICMS.Text, "Standard")
            txt_VlBase_Pis_Cofins.Text = Format(txt_VlBase_Pis_Cofins.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            txt_PrCofins.Text = Format(txt_PrCofins.Text, "Standard")
            txt_VlCofins.Text = Format(txt_VlCofins.Text, "Standard")
            txt_PrPis.Text = Format(txt_PrPis.Text, "Standard")
            txt_VlPis.Text = Format(txt_VlPis.Text, "Standard")
            txt_VlFrete_Internacional.Text = Format(txt_VlFrete_Internacional.Text, "Standard")
            txt_VlFrete_Nacional.Text = Format(txt_VlFrete_Nacional.Text, "Standard")
            ' The exchange rate keeps four decimals, so a rate such as 5.2037 survives into the
            ' next recalculation.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
            txt_VlTotal.Text = Format(txt_VlTotal.Text, "Standard")
            txt_VlTotal_Moeda.Text = Format(txt_VlTotal_Moeda.Text, "Standard")
            txt_PrII.Text = Format(txt_PrII.Text, "Standard")
            txt_VlII.Text = Format(txt_VlII.Text, "Standard")
            txt_PrIPI.Text = Format(txt_PrIPI.Text, "Standard")
            txt_VlIPI.Text = Format(txt_VlIPI.Text, "Standard")
            txt_VlDespesas_Bancarias.Text = Format(txt_VlDespesas_Bancarias.Text, "Standard")
            txt_VlSeguro.Text = Format(txt_VlSeguro.Text, "Standard")
            txt_VlLicenca_Importacao.Text = Format(txt_VlLicenca_Importacao.Text, "Standard")
            txt_PrCorretagem.Text = Format(txt_PrCorretagem.Text, "Standard")
            txt_VlCorretagem.Text = Format(txt_VlCorretagem.Text, "Standard")
            txt_VlLocacao.Text = Format(txt_VlLocacao.Text, "Standard")
            txt_Despesas_DPF.Text = Format(txt_Despesas_DPF.Text, "Standard")
            txt_VlDespesas_Alfandega.Text = Format(txt_VlDespesas_Alfandega.Text, "Standard")
            txt_VlAFRMM.Text = Format(txt_VlAFRMM.Text, "Standard")
            txt_VlComissao.Text = Format(txt_VlComissao.Text, "Standard")
            txt_VlArmazenagem.Text = Format(txt_VlArmazenagem.Text, "Standard")
            txt_VlTHC.Text = Format(txt_VlTHC.Text, "Standard")
            txt_VlTaxa_Exped.Text = Format(txt_VlTaxa_Exped.Text, "Standard")
            txt_VlTaxa_Siscomex.Text = Format(txt_VlTaxa_Siscomex.Text, "Standard")
            txt_VlLiberacao.Text = Format(txt_VlLiberacao.Text, "Standard")
            ' Derived costs keep more precision than the inputs: three decimals for cost before
            ' ICMS, five for ICMS, six for unit cost and seven for foreign unit cost.
            txt_VlTotal_Sem_ICMS.Text = Format(CDbl(txt_VlTotal_Sem_ICMS.Text), "#,###0.000")
            txt_PrICMS.Text = Format(txt_PrICMS.Text, "Standard")
            txt_VlICMS.Text = Format(CDbl(txt_VlICMS.Text), "#,#####0.00000")
            txt_VlTransferencia_Credito_ICMS.Text = Format(txt_VlTransferencia_Credito_ICMS.Text, "Standard")
            txt_VlCusto_Unitario.Text = Format(CDbl(txt_VlCusto_Unitario.Text), "#,######0.000000")
            txt_VlCusto_Unitario_Moeda.Text = Format(CDbl(txt_VlCusto_Unitario_Moeda.Text), "#,#######0.0000000")
            ' This is reached only when no step threw. The catch path leaves the "Aguarde" status
            ' text in place.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The whole body sits in one Try, so a failure part-way leaves the fields written
            ' before it updated and the later ones unchanged. The handler receives the message,
            ' this method's name and the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
