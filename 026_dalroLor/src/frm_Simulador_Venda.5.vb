' Computes a suggested sale price and a minimum suggested price on the sale simulator from a unit
' cost and a set of percentage boxes, then rewrites the form's inputs and result labels in display
' format. Formata_Campos first puts 0 in any blank or non-numeric box, derives tax credits and two
' gross-up factors from the percentages, and picks a pricing branch by the index of
' cmb_Preco_Sugerido. When a simulator rule exists, each price comes from evaluating its rule text
' with the percentages substituted in; a blank rule, or no rule at all, falls back to summing the
' cost and every computed amount. A checked manual-entry box keeps whatever prices the user typed.
' Amounts pass between steps as strings converted with CDbl, and the rule state lives in fields
' shared with Carregar_Regra_Simulador.
Imports ExpressionEvaluator
Imports AutoMapper
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Views.Catalogo
Imports Mivorio.Empresarial.Views.Configuracao
Imports Mivorio.Empresarial.Views.Estoque
Imports Mivorio.Empresarial.Views.Financeiro
Imports Mivorio.Empresarial.Views.Caixa

Partial Public Class frm_Simulador_Venda
    Inherits Form

    ''' <summary>
    ''' Recomputes every amount and price from the current text of the boxes and writes the results
    ''' back as formatted text, so the next call parses what this call wrote. Passing exibirStatus
    ''' as False skips both status-bar writes and the DoEvents call, so the work runs without
    ''' yielding to the message loop. Any exception from a conversion or a rule evaluation ends the
    ''' method in the Catch block.
    ''' </summary>
    Private Sub Formata_Campos(Optional ByVal exibirStatus As Boolean = True)
        Try
            If exibirStatus Then
                frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
                ' DoEvents lets the status label repaint before the long computation starts; other
                ' pending window messages, including user input, are also processed at this point.
                System.Windows.Forms.Application.DoEvents()
            End If

            ' Every amount is held as a string and converted with CDbl wherever arithmetic uses
            ' it. Each starts at "0", so a combo index with no matching branch below leaves that
            ' amount showing 0 on its label.
            Dim Vlr_Custo_Financeiro As String = CStr(0)
            Dim Vl_Icms As String = CStr(0)
            Dim Vr_Pis As String = CStr(0)
            Dim Vr_Cofins As String = CStr(0)
            Dim Vl_Icms_Credito As String = CStr(0)
            Dim Vl_Pis_Credito As String = CStr(0)
            Dim Vl_Cofins_Credito As String = CStr(0)
            Dim Vl_Outros_Creditos As String = CStr(0)
            Dim Vr_ICMS_ST As String = CStr(0)
            Dim Vr_IPI As String = CStr(0)
            Dim Vr_Frete As String = CStr(0)
            Dim Vr_Outros As String = CStr(0)
            Dim Vr_Despesas_Alocadas As String = CStr(0)
            Dim Vr_Despesa_Markup As String = CStr(0)
            Dim Vr_Comissao As String = CStr(0)

            ' The full margin amount is taken on the reduced price base, and the minimum margin
            ' amount on the separate minimum base computed below.
            Dim Vr_Margem_Lucro As String = CStr(0)
            Dim Vr_Margem_Lucro_Minimo As String = CStr(0)


            ' Gross-up multipliers: one built with the normal margin, one with the minimum margin;
            ' each is 100 divided by what is left of 100 after the summed percentages.
            Dim Fator_Margem_Lucro As String = CStr(0)
            Dim Fator_Margem_Lucro_Minimo As String = CStr(0)

            ' Each box read below is reset to 0 when IsNumeric rejects its text, so a blank or
            ' mistyped box never makes a later CDbl throw; the user sees the 0 written back into
            ' the box.
            If Not IsNumeric(txt_PrMargem_ST.Text) Then
                txt_PrMargem_ST.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrReducao.Text) Then
                txt_PrReducao.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrReducaoST.Text) Then
                txt_PrReducaoST.Text = CStr(0)
            End If

            ' The cost is the base of every credit and of both price bases, so a non-numeric cost
            ' turns every result into 0.
            If Not IsNumeric(txt_VlCusto_Calculo.Text) Then
                txt_VlCusto_Calculo.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrCusto_Financeiro.Text) Then
                txt_PrCusto_Financeiro.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrIcms.Text) Then
                txt_PrIcms.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrPis.Text) Then
                txt_PrPis.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrCofins.Text) Then
                txt_PrCofins.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrIcms_Credito.Text) Then
                txt_PrIcms_Credito.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrPis_Credito.Text) Then
                txt_PrPis_Credito.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrCofins_Credito.Text) Then
                txt_PrCofins_Credito.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrOutrosCreditos.Text) Then
                txt_PrOutrosCreditos.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrIcmsST.Text) Then
                txt_PrIcmsST.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrIPI.Text) Then
                txt_PrIPI.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrFrete.Text) Then
                txt_PrFrete.Text = CStr(0)
            End If
            ' The normal margin feeds the suggested price and the minimum margin feeds the minimum
            ' suggested price; both are normalized because both factors below read them.
            If Not IsNumeric(txt_PrMargem_Lucro.Text) Then
                txt_PrMargem_Lucro.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrMargem_Lucro_Minimo.Text) Then
                txt_PrMargem_Lucro_Minimo.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrOutros.Text) Then
                txt_PrOutros.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrDespesaAlocada.Text) Then
                txt_PrDespesaAlocada.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrDespesaMarkup.Text) Then
                txt_PrDespesaMarkup.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrComissao.Text) Then
                txt_PrComissao.Text = CStr(0)
            End If

            ' The two price boxes are normalized even though the code may overwrite them later:
            ' with manual entry checked they keep the typed value, and the formatting at the end
            ' reads them either way.
            If Not IsNumeric(txt_PrPreco_Sugerido.Text) Then
                txt_PrPreco_Sugerido.Text = CStr(0)
            End If
            If Not IsNumeric(txt_PrPreco_Minimo_Sugerido.Text) Then
                txt_PrPreco_Minimo_Sugerido.Text = CStr(0)
            End If
            If Not IsNumeric(txt_VlVenda_Atual.Text) Then
                txt_VlVenda_Atual.Text = CStr(0)
            End If
            ' These value and rate boxes are not part of the price math below; they are normalized
            ' so the formatting block at the end receives numeric text.
            If Not IsNumeric(txt_ValorBaseIcms.Text) Then
                txt_ValorBaseIcms.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorIcms.Text) Then
                txt_ValorIcms.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorBIcmsSub.Text) Then
                txt_ValorBIcmsSub.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorIcmsSubs.Text) Then
                txt_ValorIcmsSubs.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorBasePis.Text) Then
                txt_ValorBasePis.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorPis.Text) Then
                txt_ValorPis.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorBaseCofins.Text) Then
                txt_ValorBaseCofins.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorCofins.Text) Then
                txt_ValorCofins.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorBaseIpi.Text) Then
                txt_ValorBaseIpi.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorIpi.Text) Then
                txt_ValorIpi.Text = CStr(0)
            End If
            If Not IsNumeric(txt_Quantidade.Text) Then
                txt_Quantidade.Text = CStr(0)
            End If
            If Not IsNumeric(txt_ValorProdutos.Text) Then
                txt_ValorProdutos.Text = CStr(0)
            End If
            If Not IsNumeric(txtAliquotaIcms.Text) Then
                txtAliquotaIcms.Text = CStr(0)
            End If
            If Not IsNumeric(txtAliquotaIcmsSubs.Text) Then
                txtAliquotaIcmsSubs.Text = CStr(0)
            End If
            If Not IsNumeric(txtAliquotaPis.Text) Then
                txtAliquotaPis.Text = CStr(0)
            End If
            If Not IsNumeric(txtAliquotaCofins.Text) Then
                txtAliquotaCofins.Text = CStr(0)
            End If
            If Not IsNumeric(txtAliquotaIpi.Text) Then
                txtAliquotaIpi.Text = CStr(0)
            End If

            ' Credits are the credit percentage of the cost, e.g. a 12% ICMS credit on a cost of
            ' 100 gives 12. Only indices 0, 1, 2 and 5 are handled here, so for indices 3 and 4
            ' every credit is still "0" when the price base below subtracts the ICMS credit. Index
            ' 5 gets its credits but has no branch in the next Select, so its prices stay 0.
            Select Case cmb_Preco_Sugerido.SelectedIndex
                Case 0 'Normal
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                Case 1 'Preço de Custo Médio
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                Case 2 '2 - Preço de Custo Financeiro
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                Case 5
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
            End Select

            ' Sums nine percentages that the price must cover. The allocated-expense and markup
            ' percentages are not part of this sum. Example: ICMS 18 and margin 20 with all others
            ' 0 give 38.
            Fator_Margem_Lucro = CStr(CDbl(txt_PrIcms.Text) + CDbl(txt_PrPis.Text) + CDbl(txt_PrCofins.Text) + CDbl(txt_PrIPI.Text) + CDbl(txt_PrMargem_Lucro.Text) _
                                   + CDbl(txt_PrFrete.Text) + CDbl(txt_PrCusto_Financeiro.Text) + CDbl(txt_PrComissao.Text) + CDbl(txt_PrOutros.Text))
            ' Gross-up: 100 / (100 - 38) = 1.6129, so a price multiplied by it leaves 62% after
            ' the 38% taken out of the price itself. A sum of exactly 100 makes the divisor zero,
            ' and a sum above 100 gives a negative factor and therefore negative prices.
            Fator_Margem_Lucro = CStr(100 / (100 - CDbl(Fator_Margem_Lucro)))

            ' Same sum with the minimum margin in place of the normal one. Example: ICMS 18 and
            ' minimum margin 10 give 28, so the factor is 100 / 72 = 1.3889.
            Fator_Margem_Lucro_Minimo = CStr(CDbl(txt_PrIcms.Text) + CDbl(txt_PrPis.Text) + CDbl(txt_PrCofins.Text) + CDbl(txt_PrIPI.Text) + CDbl(txt_PrMargem_Lucro_Minimo.Text) _
                                          + CDbl(txt_PrFrete.Text) + CDbl(txt_PrCusto_Financeiro.Text) + CDbl(txt_PrComissao.Text) + CDbl(txt_PrOutros.Text))
            Fator_Margem_Lucro_Minimo = CStr(100 / (100 - CDbl(Fator_Margem_Lucro_Minimo)))


            Dim Vl_Preco_Base As String = CStr(0)
            Dim Vl_Preco_Base_Margem_Lucro As String = CStr(0)
            Dim Vl_Preco_Sugerido As String = CStr(0)
            ' Indices 0 to 4 share the same base and amount formulas; they differ in what the
            ' financial cost is taken on (case 0 uses the cost, the others the price base) and in
            ' which credits the fallback sums subtract. Any other index, including -1 with nothing
            ' selected, leaves every amount at "0".
            Select Case cmb_Preco_Sugerido.SelectedIndex
                Case 0 'Preço de Custo Calculado
                    ' Price base = (cost - ICMS credit) × factor. With cost 100, ICMS credit 12
                    ' and factor 1.6129: 88 × 1.6129 = 141.94.
                    Vl_Preco_Base = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro))
                    ' The minimum base uses the minimum factor and is never reduced by the
                    ' reduction percentage below: 88 × 1.3889 = 122.22 in the running example.
                    Vl_Preco_Base_Margem_Lucro = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro_Minimo))

                    ' The reduction applies only when positive and only to the normal base.
                    ' Example: 10% on 141.94 gives 141.94 - 14.19 = 127.75.
                    If CDbl(txt_PrReducao.Text) > 0 Then Vl_Preco_Base = CStr(CDbl(Vl_Preco_Base) - ((CDbl(Vl_Preco_Base) * CDbl(txt_PrReducao.Text)) / 100))

                    ' The suggested value here starts from the reduced base and is used only as
                    ' the base of the ICMS ST amount; it is not the price written to the box.
                    Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Base))

                    ' The ST margin is added first and the ST reduction taken from that result:
                    ' 127.75 + 40% = 178.85, then - 20% = 143.08. Zero or negative percentages are
                    ' skipped.
                    If CDbl(txt_PrMargem_ST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) + ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrMargem_ST.Text)) / 100))
                    If CDbl(txt_PrReducaoST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) - ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrReducaoST.Text)) / 100))

                    ' Credits are computed again from the cost after the base; for indices 0 to 2
                    ' this gives the same values as before, and these values feed the labels and
                    ' the credit subtractions in the fallback sums.
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)

                    ' Only this branch takes the financial cost on the cost itself: 2% of 100
                    ' gives 2, whereas the other branches take 2% of the price base.
                    Vlr_Custo_Financeiro = CStr((CDbl(txt_PrCusto_Financeiro.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    ' Each tax and expense amount is its percentage of the reduced base, including
                    ' the allocated-expense and markup amounts that the factor above did not
                    ' include. Example: 18% ICMS of 141.94 is 25.55.
                    Vr_Pis = CStr((CDbl(txt_PrPis.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Cofins = CStr((CDbl(txt_PrCofins.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_IPI = CStr((CDbl(txt_PrIPI.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Frete = CStr((CDbl(txt_PrFrete.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Outros = CStr((CDbl(txt_PrOutros.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesas_Alocadas = CStr((CDbl(txt_PrDespesaAlocada.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesa_Markup = CStr((CDbl(txt_PrDespesaMarkup.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Comissao = CStr((CDbl(txt_PrComissao.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro = CStr((CDbl(txt_PrMargem_Lucro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    ' The minimum margin amount uses the unreduced minimum base: 10% of 122.22 is
                    ' 12.22.
                    Vr_Margem_Lucro_Minimo = CStr((CDbl(txt_PrMargem_Lucro_Minimo.Text) * CDbl(Vl_Preco_Base_Margem_Lucro)) / 100)
                    Vl_Icms = CStr((CDbl(txt_PrIcms.Text) * CDbl(Vl_Preco_Base)) / 100)
                    ' ST is its percentage of the ST-adjusted value, and when that is positive the
                    ' own ICMS amount is added to it. Example: 17% of 143.08 is 24.32, plus ICMS
                    ' 18% of 127.75 (22.99), shows about 47.32; a zero ST percentage leaves 0 and
                    ' nothing is added.
                    Vr_ICMS_ST = CStr((CDbl(txt_PrIcmsST.Text) * CDbl(Vl_Preco_Sugerido)) / 100)
                    If CDbl(Vr_ICMS_ST) > 0 Then Vr_ICMS_ST = CStr(CDbl(Vr_ICMS_ST) + CDbl(Vl_Icms))
                ' Same steps as case 0 except that the financial cost is taken on the price base;
                ' the fallback sums for this index also subtract all four credits instead of only
                ' the other credits.
                Case 1 'Preço de Custo Médio
                    Vl_Preco_Base = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro))
                    Vl_Preco_Base_Margem_Lucro = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro_Minimo))

                    If CDbl(txt_PrReducao.Text) > 0 Then Vl_Preco_Base = CStr(CDbl(Vl_Preco_Base) - ((CDbl(Vl_Preco_Base) * CDbl(txt_PrReducao.Text)) / 100))

                    Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Base))

                    If CDbl(txt_PrMargem_ST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) + ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrMargem_ST.Text)) / 100))
                    If CDbl(txt_PrReducaoST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) - ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrReducaoST.Text)) / 100))

                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)

                    ' With a 2% financial cost and a base of 141.94 this gives 2.84, against 2 in
                    ' case 0.
                    Vlr_Custo_Financeiro = CStr((CDbl(txt_PrCusto_Financeiro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Pis = CStr((CDbl(txt_PrPis.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Cofins = CStr((CDbl(txt_PrCofins.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_IPI = CStr((CDbl(txt_PrIPI.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Frete = CStr((CDbl(txt_PrFrete.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Outros = CStr((CDbl(txt_PrOutros.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesas_Alocadas = CStr((CDbl(txt_PrDespesaAlocada.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesa_Markup = CStr((CDbl(txt_PrDespesaMarkup.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Comissao = CStr((CDbl(txt_PrComissao.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro = CStr((CDbl(txt_PrMargem_Lucro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro_Minimo = CStr((CDbl(txt_PrMargem_Lucro_Minimo.Text) * CDbl(Vl_Preco_Base_Margem_Lucro)) / 100)
                    Vl_Icms = CStr((CDbl(txt_PrIcms.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_ICMS_ST = CStr((CDbl(txt_PrIcmsST.Text) * CDbl(Vl_Preco_Sugerido)) / 100)
                    If CDbl(Vr_ICMS_ST) > 0 Then Vr_ICMS_ST = CStr(CDbl(Vr_ICMS_ST) + CDbl(Vl_Icms))
                ' Same formulas as case 1 line for line; only the fallback sums differ,
                ' subtracting just the other credits.
                Case 2 'Preço de Custo Financeiro
                    Vl_Preco_Base = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro))
                    Vl_Preco_Base_Margem_Lucro = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro_Minimo))

                    If CDbl(txt_PrReducao.Text) > 0 Then Vl_Preco_Base = CStr(CDbl(Vl_Preco_Base) - ((CDbl(Vl_Preco_Base) * CDbl(txt_PrReducao.Text)) / 100))

                    Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Base))

                    If CDbl(txt_PrMargem_ST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) + ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrMargem_ST.Text)) / 100))
                    If CDbl(txt_PrReducaoST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) - ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrReducaoST.Text)) / 100))

                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)

                    Vlr_Custo_Financeiro = CStr((CDbl(txt_PrCusto_Financeiro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Pis = CStr((CDbl(txt_PrPis.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Cofins = CStr((CDbl(txt_PrCofins.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_IPI = CStr((CDbl(txt_PrIPI.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Frete = CStr((CDbl(txt_PrFrete.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Outros = CStr((CDbl(txt_PrOutros.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesas_Alocadas = CStr((CDbl(txt_PrDespesaAlocada.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesa_Markup = CStr((CDbl(txt_PrDespesaMarkup.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Comissao = CStr((CDbl(txt_PrComissao.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro = CStr((CDbl(txt_PrMargem_Lucro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro_Minimo = CStr((CDbl(txt_PrMargem_Lucro_Minimo.Text) * CDbl(Vl_Preco_Base_Margem_Lucro)) / 100)
                    Vl_Icms = CStr((CDbl(txt_PrIcms.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_ICMS_ST = CStr((CDbl(txt_PrIcmsST.Text) * CDbl(Vl_Preco_Sugerido)) / 100)
                    If CDbl(Vr_ICMS_ST) > 0 Then Vr_ICMS_ST = CStr(CDbl(Vr_ICMS_ST) + CDbl(Vl_Icms))
                ' Credits are still "0" here because the first Select skipped index 3, so the base
                ' is the whole cost times the factor: 100 × 1.6129 = 161.29 with the running
                ' percentages.
                Case 3 'Preço de Custo Anterior
                    Vl_Preco_Base = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro))
                    Vl_Preco_Base_Margem_Lucro = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro_Minimo))

                    If CDbl(txt_PrReducao.Text) > 0 Then Vl_Preco_Base = CStr(CDbl(Vl_Preco_Base) - ((CDbl(Vl_Preco_Base) * CDbl(txt_PrReducao.Text)) / 100))

                    Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Base))

                    If CDbl(txt_PrMargem_ST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) + ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrMargem_ST.Text)) / 100))
                    If CDbl(txt_PrReducaoST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) - ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrReducaoST.Text)) / 100))

                    ' From here on the credits have their real values, so the labels show them and
                    ' the fallback sum subtracts the other credits, although the base above did
                    ' not deduct the ICMS credit.
                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)


                    Vlr_Custo_Financeiro = CStr((CDbl(txt_PrCusto_Financeiro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Pis = CStr((CDbl(txt_PrPis.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Cofins = CStr((CDbl(txt_PrCofins.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_IPI = CStr((CDbl(txt_PrIPI.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Frete = CStr((CDbl(txt_PrFrete.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Outros = CStr((CDbl(txt_PrOutros.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesas_Alocadas = CStr((CDbl(txt_PrDespesaAlocada.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesa_Markup = CStr((CDbl(txt_PrDespesaMarkup.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Comissao = CStr((CDbl(txt_PrComissao.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro = CStr((CDbl(txt_PrMargem_Lucro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro_Minimo = CStr((CDbl(txt_PrMargem_Lucro_Minimo.Text) * CDbl(Vl_Preco_Base_Margem_Lucro)) / 100)
                    Vl_Icms = CStr((CDbl(txt_PrIcms.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_ICMS_ST = CStr((CDbl(txt_PrIcmsST.Text) * CDbl(Vl_Preco_Sugerido)) / 100)
                    If CDbl(Vr_ICMS_ST) > 0 Then Vr_ICMS_ST = CStr(CDbl(Vr_ICMS_ST) + CDbl(Vl_Icms))
                ' Also skipped by the first Select, so the base again uses the whole cost; its
                ' fallback sums then subtract all four credits, as case 1 does.
                Case 4 'Preço de Custo conforme Parâmetro 
                    Vl_Preco_Base = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro))
                    Vl_Preco_Base_Margem_Lucro = CStr((CDbl(txt_VlCusto_Calculo.Text) - CDbl(Vl_Icms_Credito)) * CDbl(Fator_Margem_Lucro_Minimo))

                    If CDbl(txt_PrReducao.Text) > 0 Then Vl_Preco_Base = CStr(CDbl(Vl_Preco_Base) - ((CDbl(Vl_Preco_Base) * CDbl(txt_PrReducao.Text)) / 100))

                    Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Base))

                    If CDbl(txt_PrMargem_ST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) + ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrMargem_ST.Text)) / 100))
                    If CDbl(txt_PrReducaoST.Text) > 0 Then Vl_Preco_Sugerido = CStr(CDbl(Vl_Preco_Sugerido) - ((CDbl(Vl_Preco_Sugerido) * CDbl(txt_PrReducaoST.Text)) / 100))

                    Vl_Icms_Credito = CStr((CDbl(txt_PrIcms_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Pis_Credito = CStr((CDbl(txt_PrPis_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Cofins_Credito = CStr((CDbl(txt_PrCofins_Credito.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)
                    Vl_Outros_Creditos = CStr((CDbl(txt_PrOutrosCreditos.Text) * CDbl(txt_VlCusto_Calculo.Text)) / 100)

                    Vlr_Custo_Financeiro = CStr((CDbl(txt_PrCusto_Financeiro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Pis = CStr((CDbl(txt_PrPis.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Cofins = CStr((CDbl(txt_PrCofins.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_IPI = CStr((CDbl(txt_PrIPI.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Frete = CStr((CDbl(txt_PrFrete.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Outros = CStr((CDbl(txt_PrOutros.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesas_Alocadas = CStr((CDbl(txt_PrDespesaAlocada.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Despesa_Markup = CStr((CDbl(txt_PrDespesaMarkup.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Comissao = CStr((CDbl(txt_PrComissao.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro = CStr((CDbl(txt_PrMargem_Lucro.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_Margem_Lucro_Minimo = CStr((CDbl(txt_PrMargem_Lucro_Minimo.Text) * CDbl(Vl_Preco_Base_Margem_Lucro)) / 100)
                    Vl_Icms = CStr((CDbl(txt_PrIcms.Text) * CDbl(Vl_Preco_Base)) / 100)
                    Vr_ICMS_ST = CStr((CDbl(txt_PrIcmsST.Text) * CDbl(Vl_Preco_Sugerido)) / 100)
                    If CDbl(Vr_ICMS_ST) > 0 Then Vr_ICMS_ST = CStr(CDbl(Vr_ICMS_ST) + CDbl(Vl_Icms))
            End Select

            ' Labels receive the raw CStr text of each amount; they are reformatted at the end of
            ' the method.
            lbl_VlCusto_Financeiro.Text = Vlr_Custo_Financeiro
            lbl_VlIcms.Text = Vl_Icms
            lbl_VlPis.Text = Vr_Pis
            lbl_VlCofins.Text = Vr_Cofins
            lbl_VlIcms_Credito.Text = Vl_Icms_Credito
            lbl_VlPis_Credito.Text = Vl_Pis_Credito
            lbl_VlCofins_Credito.Text = Vl_Cofins_Credito
            lbl_VlOutrosCreditos.Text = Vl_Outros_Creditos

            lbl_VlIcmsST.Text = Vr_ICMS_ST
            lbl_VlIPI.Text = Vr_IPI
            lbl_VlFrete.Text = Vr_Frete
            lbl_VlOutros.Text = Vr_Outros
            lbl_VlDespesaAlocada.Text = Vr_Despesas_Alocadas
            lbl_VlDespesaMarkup.Text = Vr_Despesa_Markup
            lbl_VlComissao.Text = Vr_Comissao
            lbl_VlMargem_Lucro.Text = Vr_Margem_Lucro
            lbl_VlMargem_Lucro_Minimo.Text = Vr_Margem_Lucro_Minimo

            ' The rule is loaded on the first call that finds _regraCarregada False; the fields
            ' read below are used only after that call returns.
            If Not _regraCarregada Then
                Carregar_Regra_Simulador()
            End If

            ' With a rule, each price is handled on its own: a non-blank rule text is evaluated,
            ' and a blank one falls back to the summed formula for that price only. Without a
            ' rule, the block below the ElseIf computes both prices by summing.
            If _temRegraSimulador Then
                Dim regraPreco As String = _regraPrecoSugerido
                Dim regraPrecoMinimo As String = _regraPrecoMinimoSugerido
                Dim precoSugerido As Double = 0
                Dim precoMinimoSugerido As Double = 0

                If Trim(regraPreco) <> "" Then
                    ' The cost is inserted as a plain number and each percentage as a fraction,
                    ' e.g. 18 becomes 0.18. Commas are turned into dots so a cost written as
                    ' "1234,5" under a comma-decimal culture reaches the evaluator as 1234.5.
                    regraPreco = Replace(regraPreco, "@Vl_Custo_Calculo", Replace(CStr(CDbl(txt_VlCusto_Calculo.Text)), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_ICMS_Credito", Replace(CStr(CDbl(txt_PrIcms_Credito.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_PIS_Credito", Replace(CStr(CDbl(txt_PrPis_Credito.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Cofins_Credito", Replace(CStr(CDbl(txt_PrCofins_Credito.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Outros_Creditos", Replace(CStr(CDbl(txt_PrOutrosCreditos.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Custo_Financeiro", Replace(CStr(CDbl(txt_PrCusto_Financeiro.Text) / 100), ",", "."))
                    ' A placeholder that extends a shorter one is replaced first. If @Pr_Reducao
                    ' ran first with a 10% reduction, "@Pr_Reducao_ST" would become "0.1_ST".
                    regraPreco = Replace(regraPreco, "@Pr_Reducao_ST", Replace(CStr(CDbl(txt_PrReducaoST.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Reducao", Replace(CStr(CDbl(txt_PrReducao.Text) / 100), ",", "."))

                    ' The same ordering keeps @Pr_ICMS_Credito and @Pr_ICMS_ST ahead of @Pr_ICMS,
                    ' the PIS and Cofins credit tokens ahead of @Pr_PIS and @Pr_Cofins, and the
                    ' minimum margin ahead of the margin. Replace compares case-sensitively here,
                    ' so a token must match this spelling exactly to be substituted.
                    regraPreco = Replace(regraPreco, "@Pr_ICMS_ST", Replace(CStr(CDbl(txt_PrIcmsST.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_ICMS", Replace(CStr(CDbl(txt_PrIcms.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Margem_ST", Replace(CStr(CDbl(txt_PrMargem_ST.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_IPI", Replace(CStr(CDbl(txt_PrIPI.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_PIS", Replace(CStr(CDbl(txt_PrPis.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Cofins", Replace(CStr(CDbl(txt_PrCofins.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Frete", Replace(CStr(CDbl(txt_PrFrete.Text) / 100), ",", "."))
                    ' @Pr_Outros_Valores takes the other-values percentage. A token not listed in
                    ' these Replace calls reaches the evaluator unchanged.
                    regraPreco = Replace(regraPreco, "@Pr_Outros_Valores", Replace(CStr(CDbl(txt_PrOutros.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Comissao", Replace(CStr(CDbl(txt_PrComissao.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Margem_Lucro_Minimo", Replace(CStr(CDbl(txt_PrMargem_Lucro_Minimo.Text) / 100), ",", "."))
                    regraPreco = Replace(regraPreco, "@Pr_Margem_Lucro", Replace(CStr(CDbl(txt_PrMargem_Lucro.Text) / 100), ",", "."))

                    ' The language is set before each evaluation and the result is converted with
                    ' CDbl; an evaluation error or a non-numeric result jumps to the Catch block,
                    ' leaving every box and label after this point unformatted.
                    Expressao.Language = "VBScript"
                    precoSugerido = CDbl(Expressao.Eval(regraPreco))

                    ' The rule is evaluated even in manual mode, but its result is written only
                    ' when manual entry is unchecked; a checked box keeps the typed price.
                    If Not cbInsercaoManualValorSugerido.Checked Then
                        txt_PrPreco_Sugerido.Text = CStr(precoSugerido)
                    End If
                ElseIf Not cbInsercaoManualValorSugerido.Checked Then
                    Select Case cmb_Preco_Sugerido.SelectedIndex
                        Case 0 'Calculado
                            ' Cost plus every amount plus the margin, minus only the other
                            ' credits. Running example: 100 + 25.55 ICMS + 28.39 margin = 153.94,
                            ' because the 12 ICMS credit is not subtracted in this branch.
                            txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        Case 1 'Custo Médio
                            ' All four credits are subtracted. With the same numbers, 153.94 - 12
                            ' = 141.94, which equals the price base.
                            txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                        Case 2 'Custo Financeiro
                            txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        Case 3 'Custo Anterior
                            txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        Case 4 'Conforme parametro
                            txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                    End Select
                End If

                ' The minimum rule gets exactly the same substitutions in the same order, so the
                ' prefix-ordering rule above applies here too.
                If Trim(regraPrecoMinimo) <> "" Then
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Vl_Custo_Calculo", Replace(CStr(CDbl(txt_VlCusto_Calculo.Text)), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_ICMS_Credito", Replace(CStr(CDbl(txt_PrIcms_Credito.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_PIS_Credito", Replace(CStr(CDbl(txt_PrPis_Credito.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Cofins_Credito", Replace(CStr(CDbl(txt_PrCofins_Credito.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Outros_Creditos", Replace(CStr(CDbl(txt_PrOutrosCreditos.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Custo_Financeiro", Replace(CStr(CDbl(txt_PrCusto_Financeiro.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Reducao_ST", Replace(CStr(CDbl(txt_PrReducaoST.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Reducao", Replace(CStr(CDbl(txt_PrReducao.Text) / 100), ",", "."))

                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_ICMS_ST", Replace(CStr(CDbl(txt_PrIcmsST.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_ICMS", Replace(CStr(CDbl(txt_PrIcms.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Margem_ST", Replace(CStr(CDbl(txt_PrMargem_ST.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_IPI", Replace(CStr(CDbl(txt_PrIPI.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_PIS", Replace(CStr(CDbl(txt_PrPis.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Cofins", Replace(CStr(CDbl(txt_PrCofins.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Frete", Replace(CStr(CDbl(txt_PrFrete.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Outros_Valores", Replace(CStr(CDbl(txt_PrOutros.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Comissao", Replace(CStr(CDbl(txt_PrComissao.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Margem_Lucro_Minimo", Replace(CStr(CDbl(txt_PrMargem_Lucro_Minimo.Text) / 100), ",", "."))
                    regraPrecoMinimo = Replace(regraPrecoMinimo, "@Pr_Margem_Lucro", Replace(CStr(CDbl(txt_PrMargem_Lucro.Text) / 100), ",", "."))

                    Expressao.Language = "VBScript"
                    ' Evaluated independently of the suggested-price rule; a failure here happens
                    ' after the suggested price has already been written.
                    precoMinimoSugerido = CDbl(Expressao.Eval(regraPrecoMinimo))

                    If Not cbInsercaoManualValorSugerido.Checked Then
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(precoMinimoSugerido)
                    End If
                ElseIf Not cbInsercaoManualValorSugerido.Checked Then
                    Select Case cmb_Preco_Sugerido.SelectedIndex
                        Case 0 'Calculado
                            ' Same sum as the suggested price but with the minimum margin amount,
                            ' while the taxes still come from the normal base. Running example:
                            ' 100 + 25.55 + 12.22 = 137.77.
                            txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                        Case 1 'Custo Médio
                            ' All four credits are subtracted, as in the suggested-price sum for
                            ' this index: 137.77 - 12 = 125.77.
                            txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                        Case 2 'Custo Financeiro
                            txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                        Case 3 'Custo Anterior
                            txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                        Case 4 'Conforme parametro
                            txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                    End Select
                End If
            ElseIf Not cbInsercaoManualValorSugerido.Checked Then
                Select Case cmb_Preco_Sugerido.SelectedIndex
                    Case 0 'Calculado
                        ' Suggested and minimum differ only in which margin amount they add; with
                        ' the running numbers this gives 153.94 and 137.77.
                        txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                      + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                    Case 1 'Custo Médio
                        ' This branch and case 4 subtract all four credits from both prices,
                        ' giving 141.94 and 125.77 with the running numbers.
                        txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                    Case 2 'Custo Financeiro
                        txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                    Case 3 'Custo Anterior
                        txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Outros_Creditos))
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                                  + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Outros_Creditos))
                    Case 4 'Conforme parametro
                        txt_PrPreco_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                          + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                        txt_PrPreco_Minimo_Sugerido.Text = CStr(CDbl(txt_VlCusto_Calculo.Text) + CDbl(Vr_Despesa_Markup) + CDbl(Vr_Despesas_Alocadas) + CDbl(Vlr_Custo_Financeiro) + CDbl(Vl_Icms) + CDbl(Vr_ICMS_ST) _
                                                              + CDbl(Vr_IPI) + CDbl(Vr_Pis) + CDbl(Vr_Cofins) + CDbl(Vr_Frete) + CDbl(Vr_Outros) + CDbl(Vr_Comissao) + CDbl(Vr_Margem_Lucro_Minimo) - CDbl(Vl_Icms_Credito) - CDbl(Vl_Pis_Credito) - CDbl(Vl_Cofins_Credito) - CDbl(Vl_Outros_Creditos))
                End Select
            End If

            ' Numero_Casas_Decimais_Vl_Unitario chooses 0 to 7 decimals, with group separators,
            ' for the cost. Any other value gets five decimals.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                ' With zero decimals the pattern "#0" has no group separator and rounds to a whole
                ' number, e.g. 1234.56 becomes "1235".
                Case 0
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#0")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#0")
                Case 1
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#0.0")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#0.0")
                Case 2
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,##0.00")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,##0.00")
                Case 3
                    ' In these patterns the comma only switches grouping on; the group size comes
                    ' from the current culture, not from the number of # signs, so 1234.5 with
                    ' three decimals shows as 1,234.500 under a dot-decimal culture.
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,###0.000")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,###0.000")
                Case 4
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,####0.0000")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,####0.0000")
                Case 5
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#####0.00000")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#####0.00000")
                Case 6
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,######0.000000")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,######0.000000")
                Case 7
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#######0.0000000")
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#######0.0000000")
                Case Else
                    txt_VlCusto_Calculo.Text = Format(CDbl(txt_VlCusto_Calculo.Text), "#,#####0.00000")
            End Select

            ' Percentages are written back with the "Standard" named format, which for a number
            ' gives group separators and two decimals; since the next call parses this text, later
            ' computations use the reformatted value.
            txt_PrMargem_ST.Text = Format(txt_PrMargem_ST.Text, "Standard")
            txt_PrReducao.Text = Format(txt_PrReducao.Text, "Standard")
            txt_PrReducaoST.Text = Format(txt_PrReducaoST.Text, "Standard")
            txt_PrCusto_Financeiro.Text = Format(txt_PrCusto_Financeiro.Text, "Standard")
            txt_PrIcms.Text = Format(txt_PrIcms.Text, "Standard")
            txt_PrPis.Text = Format(CDbl(txt_PrPis.Text), "Standard")
            txt_PrCofins.Text = Format(txt_PrCofins.Text, "Standard")
            txt_PrIcms_Credito.Text = Format(txt_PrIcms_Credito.Text, "Standard")
            txt_PrPis_Credito.Text = Format(CDbl(txt_PrPis_Credito.Text), "Standard")
            txt_PrCofins_Credito.Text = Format(txt_PrCofins_Credito.Text, "Standard")
            txt_PrOutrosCreditos.Text = Format(txt_PrOutrosCreditos.Text, "Standard")
            txt_PrIcmsST.Text = Format(txt_PrIcmsST.Text, "Standard")
            txt_PrIPI.Text = Format(txt_PrIPI.Text, "Standard")
            txt_PrFrete.Text = Format(txt_PrFrete.Text, "Standard")
            txt_PrOutros.Text = Format(txt_PrOutros.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            txt_PrDespesaAlocada.Text = Format(txt_PrDespesaAlocada.Text, "Standard")
            txt_PrDespesaMarkup.Text = Format(txt_PrDespesaMarkup.Text, "Standard")

            ' The margin keeps four decimals while the other percentages get two, so a margin of
            ' 12.3456 is read back unchanged on the next call.
            txt_PrMargem_Lucro.Text = Format(CDbl(txt_PrMargem_Lucro.Text), "#,##0.0000")
            txt_PrMargem_Lucro_Minimo.Text = Format(txt_PrMargem_Lucro_Minimo.Text, "Standard")


            ' Result labels go from raw CStr text to the Standard format; for example a PIS amount
            ' of 2.3419354 shows as 2.34.
            lbl_VlCusto_Financeiro.Text = Format(lbl_VlCusto_Financeiro.Text, "Standard")
            lbl_VlIcms.Text = Format(lbl_VlIcms.Text, "Standard")
            lbl_VlPis.Text = Format(CDbl(lbl_VlPis.Text), "Standard")
            lbl_VlCofins.Text = Format(lbl_VlCofins.Text, "Standard")
            lbl_VlIcms_Credito.Text = Format(lbl_VlIcms_Credito.Text, "Standard")
            lbl_VlPis_Credito.Text = Format(CDbl(lbl_VlPis_Credito.Text), "Standard")
            lbl_VlCofins_Credito.Text = Format(lbl_VlCofins_Credito.Text, "Standard")
            lbl_VlOutrosCreditos.Text = Format(lbl_VlOutrosCreditos.Text, "Standard")


            lbl_VlIcmsST.Text = Format(lbl_VlIcmsST.Text, "Standard")
            lbl_VlIPI.Text = Format(lbl_VlIPI.Text, "Standard")
            lbl_VlFrete.Text = Format(lbl_VlFrete.Text, "Standard")
            lbl_VlOutros.Text = Format(lbl_VlOutros.Text, "Standard")
            lbl_VlDespesaAlocada.Text = Format(lbl_VlDespesaAlocada.Text, "Standard")
            lbl_VlDespesaMarkup.Text = Format(lbl_VlDespesaMarkup.Text, "Standard")
            lbl_VlComissao.Text = Format(lbl_VlComissao.Text, "Standard")
            lbl_VlMargem_Lucro.Text = Format(lbl_VlMargem_Lucro.Text, "Standard")
            lbl_VlMargem_Lucro_Minimo.Text = Format(lbl_VlMargem_Lucro_Minimo.Text, "Standard")

            ' These value boxes are reformatted with the same named format as the percentages,
            ' after the earlier normalization put 0 in any non-numeric box.
            txt_ValorBaseIcms.Text = Format(txt_ValorBaseIcms.Text, "Standard")
            txt_ValorIcms.Text = Format(txt_ValorIcms.Text, "Standard")
            txt_ValorBIcmsSub.Text = Format(txt_ValorBIcmsSub.Text, "Standard")
            txt_ValorIcmsSubs.Text = Format(txt_ValorIcmsSubs.Text, "Standard")
            txt_ValorBasePis.Text = Format(txt_ValorBasePis.Text, "Standard")
            txt_ValorPis.Text = Format(txt_ValorPis.Text, "Standard")
            txt_ValorBaseCofins.Text = Format(txt_ValorBaseCofins.Text, "Standard")
            txt_ValorCofins.Text = Format(txt_ValorCofins.Text, "Standard")
            txt_ValorBaseIpi.Text = Format(txt_ValorBaseIpi.Text, "Standard")
            txt_ValorIpi.Text = Format(txt_ValorIpi.Text, "Standard")

            txt_Quantidade.Text = Format(txt_Quantidade.Text, "Standard")
            txt_ValorProdutos.Text = Format(txt_ValorProdutos.Text, "Standard")
            txtAliquotaIcms.Text = Format(txtAliquotaIcms.Text, "Standard")
            txtAliquotaIcmsSubs.Text = Format(txtAliquotaIcmsSubs.Text, "Standard")
            txtAliquotaPis.Text = Format(txtAliquotaPis.Text, "Standard")
            txtAliquotaCofins.Text = Format(txtAliquotaCofins.Text, "Standard")
            txtAliquotaIpi.Text = Format(txtAliquotaIpi.Text, "Standard")

            ' Prices are formatted last, after any rule or summed result was written, so typed
            ' values in manual mode are reformatted too.
            txt_PrPreco_Sugerido.Text = Format(txt_PrPreco_Sugerido.Text, "Standard")
            txt_PrPreco_Minimo_Sugerido.Text = Format(txt_PrPreco_Minimo_Sugerido.Text, "Standard")
            txt_VlVenda_Atual.Text = Format(txt_VlVenda_Atual.Text, "Standard")

            If exibirStatus Then
                ' Reached only when every step succeeded; after an exception the status text keeps
                ' its waiting message.
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Any failure above ends up here with boxes and labels partly updated; the handler
            ' receives the message joined with the current method's name and the form name.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
