' Keeps the item screen of a note in a consistent numeric state and recalculates the item total.
' Formata_Campos first replaces any non-numeric text in the item's price, quantity, tax-rate,
' tax-value and totals fields with a default. It then re-renders them using the decimal-place
' settings Numero_Casas_Decimais_Quantidade and Numero_Casas_Decimais_Vl_Unitario and the
' whole-unit flag X_Unidade_Inteira. AlteraValorItem reads the NF-e purpose code from the parent
' form frm_Outras_Notas to choose how ed_VlTotal is derived. For purpose 2 it asks
' ValidarEmiteNotaComplementar, which looks up the nature for the code in txt_CME through
' _materialRepositorio.
Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Formata_Campos()
        Try

            ' The status text is set before the work so the user sees it during formatting. It is
            ' replaced by "Pronto." only if every step succeeds.
            st_Status.Text = "Aguarde... Formatando Campos."
            ' Processes pending window messages so the label repaints before the rest of the
            ' method runs on the UI thread.
            Application.DoEvents()

            ' The defaulting pass must come before the formatting pass below, because CDbl on
            ' non-numeric text such as an empty box throws. That would send control to the Catch
            ' block with the fields half formatted.
            If Not IsNumeric(Me.txt_VlUnitario.Text) Then
                Me.txt_VlUnitario.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal.Text) Then
                Me.ed_VlTotal.Text = 0
            End If

            ' The two quantity boxes fall back to 1 rather than 0, so an empty quantity still
            ' gives a non-zero product of quantity and unit value in AlteraValorItem.
            If Not IsNumeric(Me.txt_NrQuantidade.Text) Then
                Me.txt_NrQuantidade.Text = 1
            End If

            If Not IsNumeric(Me.txtQuantidadeReal.Text) Then
                Me.txtQuantidadeReal.Text = 1
            End If

            If Not IsNumeric(Me.txt_AliquotaIPI.Text) Then
                Me.txt_AliquotaIPI.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrReducao.Text) Then
                Me.txt_PrReducao.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrReducaoST.Text) Then
                Me.txt_PrReducaoST.Text = 0
            End If

            If Not IsNumeric(Me.txt_VlAduaneiro.Text) Then
                Me.txt_VlAduaneiro.Text = 0
            End If

            If Not IsNumeric(Me.txt_IOF.Text) Then
                Me.txt_IOF.Text = 0
            End If

            If Not IsNumeric(Me.txt_Aliquota_ICMS.Text) Then
                Me.txt_Aliquota_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.txt_AliquotaFunrural.Text) Then
                Me.txt_AliquotaFunrural.Text = 0
            End If

            If Not IsNumeric(Me.txt_VlDesconto.Text) Then
                Me.txt_VlDesconto.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrDesconto.Text) Then
                Me.txt_PrDesconto.Text = 0
            End If

            If Not IsNumeric(Me.lbl_VlUnitario_Convertido.Text) Then
                Me.lbl_VlUnitario_Convertido.Text = 0
            End If

            ' Unlike the entered quantities, the converted quantity label falls back to 0.
            If Not IsNumeric(Me.lbl_NrQuantidade_Convertida.Text) Then
                Me.lbl_NrQuantidade_Convertida.Text = 0
            End If

            ' Nr_Fator_Conversao and Pr_Maximo_Desconto_Usuario are values, not controls, and are
            ' normalized the same way: anything IsNumeric rejects becomes 0.
            If Not IsNumeric(Nr_Fator_Conversao) Then
                Nr_Fator_Conversao = 0
            End If

            If Not IsNumeric(Me.lbl_VlCusto_Unitario_PreCalculo.Text) Then
                Me.lbl_VlCusto_Unitario_PreCalculo.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrMargem_ST.Text) Then
                Me.txt_PrMargem_ST.Text = 0
            End If

            If Not IsNumeric(Me.txt_AliquotaICMS_ST.Text) Then
                Me.txt_AliquotaICMS_ST.Text = 0
            End If

            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then
                Pr_Maximo_Desconto_Usuario = 0
            End If

            If Not IsNumeric(Me.txtAliquotaSenar.Text) Then
                Me.txtAliquotaSenar.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalQuantidade.Text) Then
                Me.ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_ICMS.Text) Then
                Me.ed_TotalVl_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_ICMSSubst.Text) Then
                Me.ed_TotalVl_ICMSSubst.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_IPI.Text) Then
                Me.ed_TotalVl_IPI.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_Produtos.Text) Then
                Me.ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlBase_ICMS.Text) Then
                Me.ed_TotalVlBase_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlBase_ICMSSubst.Text) Then
                Me.ed_TotalVlBase_ICMSSubst.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_Cofins.Text) Then
                Me.ed_TotalVl_Cofins.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlFust.Text) Then
                Me.ed_TotalVlFust.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlFunttel.Text) Then
                Me.ed_TotalVlFunttel.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_PIS.Text) Then
                Me.ed_TotalVl_PIS.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_Custo_Operacao.Text) Then
                Me.ed_TotalVl_Custo_Operacao.Text = 0
            End If

            If Not IsNumeric(Me.txtAliquotaICMSStRetido.Text) Then
                Me.txtAliquotaICMSStRetido.Text = 0
            End If

            If Not IsNumeric(Me.txtValorBaseICMSSubstRetido.Text) Then
                Me.txtValorBaseICMSSubstRetido.Text = 0
            End If

            If Not IsNumeric(Me.txtValorICMSSubstRetido.Text) Then
                Me.txtValorICMSSubstRetido.Text = 0
            End If

            If Not IsNumeric(Me.txtVlCustoComplementar.Text) Then
                Me.txtVlCustoComplementar.Text = 0
            End If

            ' The selective tax, IBS/CBS and related adjustment, transfer and reversal fields
            ' follow the same rule. Non-numeric text becomes 0 so the Format calls further down
            ' receive a number.
            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then
                ed_ValorBaseImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then
                ed_ValorImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then
                ed_ValorBaseIbsCbs.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then
                ed_ValorIbsMunicipal.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then
                ed_ValorIbsEstadual.Text = 0
            End If

            If Not IsNumeric(ed_ValorCbs.Text) Then
                ed_ValorCbs.Text = 0
            End If

            If Not IsNumeric(txtValorDesconto.Text) Then
                txtValorDesconto.Text = 0
            End If

            If Not IsNumeric(txtValorLiquido.Text) Then
                txtValorLiquido.Text = 0
            End If

            If Not IsNumeric(txtValorAjusteIBS.Text) Then
                txtValorAjusteIBS.Text = 0
            End If

            If Not IsNumeric(txtValorAjusteCBS.Text) Then
                txtValorAjusteCBS.Text = 0
            End If

            If Not IsNumeric(txtValorTransferenciaIBS.Text) Then
                txtValorTransferenciaIBS.Text = 0
            End If

            If Not IsNumeric(txtValorTransferenciaCBS.Text) Then
                txtValorTransferenciaCBS.Text = 0
            End If

            If Not IsNumeric(txtEstornoIbs.Text) Then
                txtEstornoIbs.Text = 0
            End If

            If Not IsNumeric(txtEstornoCbs.Text) Then
                txtEstornoCbs.Text = 0
            End If

            ' Builds a standard numeric format string from the configured decimal count. For
            ' example, 3 gives "N3", so 12.5 shows as "12.500" with the current culture's
            ' separators.
            Me.txt_NrQuantidade.Text = CDbl(Me.txt_NrQuantidade.Text).ToString("N" & Numero_Casas_Decimais_Quantidade)
            Me.lbl_NrQuantidade_Convertida.Text = CDbl(Me.lbl_NrQuantidade_Convertida.Text).ToString("N" & Numero_Casas_Decimais_Quantidade)
            Me.txtQuantidadeReal.Text = CDbl(Me.txtQuantidadeReal.Text).ToString("N" & Numero_Casas_Decimais_Quantidade)

            ' For whole-unit items the quantities are re-rendered with "N0", which rounds away the
            ' fraction. For example, 2.6 becomes "3". This overrides the decimals applied just
            ' above.
            If X_Unidade_Inteira = True Then

                Me.txt_NrQuantidade.Text = CDbl(Me.txt_NrQuantidade.Text).ToString("N0")
                Me.txtQuantidadeReal.Text = CDbl(Me.txtQuantidadeReal.Text).ToString("N0")

                ' When the quantity box has focus, Shift+End is sent so the text from the caret to
                ' the end is selected after the value was rewritten.
                If Me.ActiveControl.Name = Me.txt_NrQuantidade.Name Then
                    SendKeys.Send("+{END}")
                End If

            End If

            If X_Unidade_Inteira = True Then
                ' The converted-quantity label uses the custom pattern "#0", which, unlike "N0",
                ' shows no group separators. For example, 1234.4 shows as "1234".
                Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#0")
            End If

            ' The three unit-value fields share one decimal count. Only the counts 0 through 7
            ' have a case; any other value leaves these fields as they were after defaulting.
            Select Case Numero_Casas_Decimais_Vl_Unitario

                Case 0

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#0")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#0")

                Case 1

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#0.0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#0.0")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,#0.0")

                Case 2

                    ' With two decimals, a unit value of 1234.5 renders as "1,234.50" in a culture
                    ' that uses a comma for grouping and a period for decimals.
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,##0.00")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,##0.00")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,##0.00")

                Case 3

                    ' The extra # characters before the 0 only widen the digit placeholders. The
                    ' grouping is still every three digits, so the result differs from case 2 only
                    ' in decimal places.
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,###0.000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,###0.000")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,###0.000")

                Case 4

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,####0.0000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,####0.0000")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,####0.0000")

                Case 5

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#####0.00000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#####0.00000")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,#####0.00000")

                Case 6

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,######0.000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,######0.000000")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,######0.000000")

                Case 7

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#######0.0000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")
                    Me.lbl_VlCusto_Unitario_PreCalculo.Text = Format(CDbl(Me.lbl_VlCusto_Unitario_PreCalculo.Text), "#,#######0.0000000")

            End Select

            ' Most rates and amounts use the named "Standard" format. The two reduction
            ' percentages below are instead converted with CDbl and forced to four decimals.
            Me.txt_PrMargem_ST.Text = Format(Me.txt_PrMargem_ST.Text, "Standard")
            Me.txt_AliquotaICMS_ST.Text = Format(Me.txt_AliquotaICMS_ST.Text, "Standard")
            Me.txt_AliquotaIPI.Text = Format(Me.txt_AliquotaIPI.Text, "Standard")
            ' Reduction percentages keep four decimals. For example, 33.3333 stays "33.3333" and
            ' 10 becomes "10.0000".
            Me.txt_PrReducao.Text = Format(CDbl(Me.txt_PrReducao.Text), "#,###0.0000")
            Me.txt_PrReducaoST.Text = Format(CDbl(Me.txt_PrReducaoST.Text), "#,###0.0000")
            Me.txt_VlAduaneiro.Text = Format(Me.txt_VlAduaneiro.Text, "Standard")
            Me.txt_IOF.Text = Format(Me.txt_IOF.Text, "Standard")
            Me.txt_Aliquota_ICMS.Text = Format(Me.txt_Aliquota_ICMS.Text, "Standard")
            Me.txt_AliquotaFunrural.Text = Format(Me.txt_AliquotaFunrural.Text, "Standard")
            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")
            Me.txtVlCustoComplementar.Text = Format(Me.txtVlCustoComplementar.Text, "Standard")
            Me.txt_PrDesconto.Text = Format(Me.txt_PrDesconto.Text, "Standard")
            Me.txtAliquotaSenar.Text = Format(Me.txtAliquotaSenar.Text, "Standard")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
            Me.ed_TotalQuantidade.Text = Format(Me.ed_TotalQuantidade.Text, "Standard")
            Me.ed_TotalVl_ICMS.Text = Format(Me.ed_TotalVl_ICMS.Text, "Standard")
            Me.ed_TotalVl_ICMSSubst.Text = Format(Me.ed_TotalVl_ICMSSubst.Text, "Standard")
            Me.ed_TotalVl_IPI.Text = Format(Me.ed_TotalVl_IPI.Text, "Standard")
            Me.ed_TotalVl_Produtos.Text = Format(Me.ed_TotalVl_Produtos.Text, "Standard")
            Me.ed_TotalVlBase_ICMS.Text = Format(Me.ed_TotalVlBase_ICMS.Text, "Standard")
            Me.ed_TotalVlBase_ICMSSubst.Text = Format(Me.ed_TotalVlBase_ICMSSubst.Text, "Standard")
            Me.ed_TotalVl_PIS.Text = Format(Me.ed_TotalVl_PIS.Text, "Standard")
            Me.ed_TotalVl_Cofins.Text = Format(Me.ed_TotalVl_Cofins.Text, "Standard")
            Me.ed_TotalVlFust.Text = Format(Me.ed_TotalVlFust.Text, "Standard")
            Me.ed_TotalVlFunttel.Text = Format(Me.ed_TotalVlFunttel.Text, "Standard")
            ' The operation cost total follows the unit-value decimal count rather than
            ' "Standard". With Numero_Casas_Decimais_Vl_Unitario = 4, a cost of 15.2 shows as
            ' "15.2000".
            Me.ed_TotalVl_Custo_Operacao.Text = CDbl(Me.ed_TotalVl_Custo_Operacao.Text).ToString("N" & CStr(Numero_Casas_Decimais_Vl_Unitario))
            Me.txtAliquotaICMSStRetido.Text = Format(Me.txtAliquotaICMSStRetido.Text, "Standard")
            Me.txtValorBaseICMSSubstRetido.Text = Format(Me.txtValorBaseICMSSubstRetido.Text, "Standard")
            Me.txtValorICMSSubstRetido.Text = Format(Me.txtValorICMSSubstRetido.Text, "Standard")

            ' ed_VlTotal is normalized here along with the other fields. AlteraValorItem writes it
            ' as a raw number without applying a format.
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")
            txtValorDesconto.Text = Format(txtValorDesconto.Text, "Standard")
            txtValorLiquido.Text = Format(txtValorLiquido.Text, "Standard")
            txtValorAjusteIBS.Text = Format(txtValorAjusteIBS.Text, "Standard")
            txtValorAjusteCBS.Text = Format(txtValorAjusteCBS.Text, "Standard")
            txtValorTransferenciaIBS.Text = Format(txtValorTransferenciaIBS.Text, "Standard")
            txtValorTransferenciaCBS.Text = Format(txtValorTransferenciaCBS.Text, "Standard")
            txtEstornoIbs.Text = Format(txtEstornoIbs.Text, "Standard")
            txtEstornoCbs.Text = Format(txtEstornoCbs.Text, "Standard")
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with the message and this method's name. The
            ' status text stays at the "Aguarde..." message because "Pronto." is never reached.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the item total from the parent form's NF-e purpose code. It has no error handler,
    ''' so txt_NrQuantidade and txt_VlUnitario must already hold numeric text, as Formata_Campos
    ''' leaves them, or CDbl throws to the caller.
    ''' </summary>
    Private Sub AlteraValorItem()

        ' If the purpose box on frm_Outras_Notas is empty or non-numeric, neither the total nor
        ' the quantity is touched.
        If IsNumeric(frm_Outras_Notas.txt_Finalidade_NFe.Text) = True Then

            Select Case frm_Outras_Notas.txt_Finalidade_NFe.Text

                ' For purposes 1, 4 and 6 the total is quantity times unit value. For example, 3 ×
                ' 12.50 gives 37.5 in ed_VlTotal.
                Case 1, 4, 6

                    Me.ed_VlTotal.Text = CDbl(Me.txt_NrQuantidade.Text) * CDbl(Me.txt_VlUnitario.Text)

                ' Purpose codes without a case, such as 3 or 5, leave the total unchanged.
                Case 2
                    ' For purpose 2 the unit value is taken as the whole item amount and the
                    ' quantity is cleared to 0. This happens only when the nature in txt_CME marks
                    ' it so; otherwise nothing changes.
                    If ValidarEmiteNotaComplementar() Then
                        Me.ed_VlTotal.Text = CDbl(Me.txt_VlUnitario.Text)
                        Me.txt_NrQuantidade.Text = 0
                    End If

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Decides whether a purpose-2 item should carry its amount without a quantity. It returns True
    ''' only when the nature found for the code in txt_CME exists and its TotalProdutoNfe flag is
    ''' set.
    ''' </summary>
    Private Function ValidarEmiteNotaComplementar() As Boolean

        ' Both inputs must be numeric before the lookup. A missing purpose or CME code returns
        ' False, so AlteraValorItem keeps the current total.
        If Not IsNumeric(frm_Outras_Notas.txt_Finalidade_NFe.Text) OrElse Not IsNumeric(txt_CME.Text) Then
            Return False
        End If

        ' CInt converts the CME text to an Integer before the repository call. A fractional code
        ' is rounded, and a numeric value outside Integer range throws.
        Dim emiteNotaComplementar = _materialRepositorio.ObterNatureza(CInt(txt_CME.Text))
        ' A code with no matching nature returns Nothing and is treated the same as a nature whose
        ' flag is off.
        Return emiteNotaComplementar IsNot Nothing AndAlso emiteNotaComplementar.TotalProdutoNfe

    End Function


End Class
