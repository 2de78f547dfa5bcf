' Formata_Campos cleans up the quick-order form's numeric text boxes so that later arithmetic can
' convert them. It first replaces any entry that is not numeric with a default, then rewrites each
' box in a fixed display pattern. It then works out the derived amounts: freight from unit freight
' and volumes, item total from quantity and unit price, total with IPI, product discount and net
' item total. Quantity and unit price are rounded to the configured number of decimal places
' before the totals are computed, so the totals match what the user sees. Progress is shown on
' frm_Principal's status bar, and any exception goes to Trata_Erros.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoFiscal.Repositorio
Imports Mivorio.Empresarial.TiposDeclarados
Imports Mivorio.Empresarial.Entities
Imports System.Data.Entity
Imports Mivorio.Empresarial
Imports TabelaPreco
Imports Mivorio.Empresarial.Bibliotecas
Imports ADODB
Imports nMivorio.Empresarial.Repositorio.Pedidos
Imports System.Runtime.CompilerServices
Imports System.Data.Entity.Validation
Imports MRG.Controls.UI.LoadingIndicator

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form


#Region "Funções e Rotinas"

    ''' <summary>
    ''' Works in three phases in a fixed order: defaults, then formatting, then calculation. Each
    ''' CDbl further down relies on the default step having already run for that field, so a new
    ''' field must get its IsNumeric default before any line that converts it.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            ' DoEvents lets the status bar repaint with the wait message before the work starts.
            ' It also processes any pending UI events, so other handlers may run at this point.
            Application.DoEvents()

            ' Assigning CDbl(0) to Text stores the string form of zero. IsNumeric judges the text
            ' by the current culture's number rules, so grouped values such as "1.234,56" are kept
            ' when that culture uses a comma as its decimal separator.
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = CDbl(0)
            End If

            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = CDbl(0)
            End If


            If Not IsNumeric(txt_VlFrete.Text) Then

                txt_VlFrete.Text = CDbl(0)

            End If

            If Not IsNumeric(txtValorFreteFOB.Text) Then

                txtValorFreteFOB.Text = CDbl(0)

            End If


            If Not IsNumeric(ed_NrItens.Text) Then

                ed_NrItens.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlTotalNF.Text) Then

                ed_VlTotalNF.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlBase_ICMS.Text) Then

                ed_VlBase_ICMS.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlBase_ICMS_Subst.Text) Then

                ed_VlBase_ICMS_Subst.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlICMS.Text) Then

                ed_VlICMS.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlICMS_Subst.Text) Then

                ed_VlICMS_Subst.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlIPI.Text) Then

                ed_VlIPI.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlProdutos.Text) Then

                ed_VlProdutos.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlTotalNF.Text) Then

                ed_VlTotalNF.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_NrVolumes.Text) Then

                txt_NrVolumes.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_VlOutras.Text) Then

                txt_VlOutras.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlServicos.Text) Then

                ed_VlServicos.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_VlDesconto.Text) Then

                txt_VlDesconto.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_PrDesconto.Text) Then

                txt_PrDesconto.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_VlFrete_Unitario.Text) Then

                txt_VlFrete_Unitario.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_VlCotacao.Text) Then

                ' The exchange rate defaults to one, not zero. The literal "1,0000" assumes the
                ' culture's decimal separator is a comma.
                txt_VlCotacao.Text = "1,0000"

            End If

            If Not IsNumeric(ed_Vl_Desconto_Produto.Text) Then

                ed_Vl_Desconto_Produto.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_Vl_Desconto_Servico.Text) Then

                ed_Vl_Desconto_Servico.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_ValorUnitarioSt.Text) Then

                txt_ValorUnitarioSt.Text = CDbl(0)

            End If

            If Not IsNumeric(edVlFcpSt.Text) Then

                edVlFcpSt.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            ' Pr_Maximo_Desconto_Usuario is a form member, not a text box, but it gets the same
            ' zero default so that later numeric use does not fail.
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then

                Pr_Maximo_Desconto_Usuario = CDbl(0)

            End If

            If Not IsNumeric(ed_VlTotal_Liquido_Item.Text) Then

                ed_VlTotal_Liquido_Item.Text = CDbl(0)

            End If

            ' "Standard" produces thousands grouping and two decimals. For example, 1234.5 becomes
            ' "1.234,50" under a comma-decimal culture. The discount fields are converted with
            ' CDbl first.
            txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "Standard")

            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "Standard")

            ' The exchange rate is kept to four decimals, the same width as its default.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")

            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")

            ed_VlBase_ICMS.Text = Format(ed_VlBase_ICMS.Text, "Standard")

            ed_VlBase_ICMS_Subst.Text = Format(ed_VlBase_ICMS_Subst.Text, "Standard")

            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")

            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")

            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")

            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")

            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")

            txt_NrVolumes.Text = Format(txt_NrVolumes.Text, "Standard")

            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")

            txt_VlFrete_Unitario.Text = Format(txt_VlFrete_Unitario.Text, "Standard")

            ed_Vl_Desconto_Produto.Text = Format(ed_Vl_Desconto_Produto.Text, "Standard")

            ed_Vl_Desconto_Servico.Text = Format(ed_Vl_Desconto_Servico.Text, "Standard")
            ed_VlTotal_Liquido_Item.Text = Format(ed_VlTotal_Liquido_Item.Text, "Standard")

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")


            ' Freight is recomputed only when a unit freight is given. Otherwise a freight typed
            ' directly by the user is kept. Example: 2,50 per volume × 4 volumes = 10,00.
            ' txt_NrVolumes was already defaulted and formatted above, so its conversion here
            ' succeeds.
            If CDbl(txt_VlFrete_Unitario.Text) > 0 Then

                txt_VlFrete.Text = CDbl(txt_VlFrete_Unitario.Text) * CDbl(txt_NrVolumes.Text)

            End If

            txt_VlFrete.Text = Format(txt_VlFrete.Text, "Standard")

            txtValorFreteFOB.Text = Format(txtValorFreteFOB.Text, "Standard")

            ' Both fields are checked before the defaults below are applied. An invalid
            ' quantity or price leaves the earlier ed_VlTotal value in place here; the total
            ' is worked out again further down from the defaulted values after the
            ' decimal-place rounding. Example: 3 × 12,50 = 37,50.
            If IsNumeric(txt_NrQuantidade.Text) And IsNumeric(txt_VlUnitario.Text) Then

                ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)

            End If

            ' These defaults run after the product at the step above has been tried. The quantity
            ' defaults to 1, not 0, so an empty quantity later yields a total equal to the unit
            ' price.
            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = CDbl(0)
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then

                ed_VlTotal.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_NrQuantidade.Text) Then

                txt_NrQuantidade.Text = CDbl(1)

            End If

            If Not IsNumeric(txt_Peso_Bruto.Text) Then

                txt_Peso_Bruto.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_Peso_Liquido.Text) Then

                txt_Peso_Liquido.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_PrComissao.Text) Then

                txt_PrComissao.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_VlDesconto_Produto.Text) Then

                txt_VlDesconto_Produto.Text = CDbl(0D)

            End If

            If Not IsNumeric(txt_PrDesconto_Produto.Text) Then

                txt_PrDesconto_Produto.Text = CDbl(0D)

            End If

            ' The tax-rate and margin fields are zeroed here because they are formatted below, and
            ' the IPI rate is also used in the total-with-IPI calculation.
            If Not IsNumeric(txt_Aliquota_ICMS.Text) Then

                txt_Aliquota_ICMS.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_PrReducao.Text) Then

                txt_PrReducao.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_AliquotaIPI.Text) Then

                txt_AliquotaIPI.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_PrMargem_ST.Text) Then

                ed_PrMargem_ST.Text = CDbl(0)

            End If

            If Not IsNumeric(ed_AliquotaICMS_ST.Text) Then

                ed_AliquotaICMS_ST.Text = CDbl(0)

            End If

            If Not IsNumeric(txt_PrReducaoST.Text) Then

                txt_PrReducaoST.Text = CDbl(0)

            End If
            ' The tax-base and tax-amount fields in this group follow the same zero-default rule
            ' as the older tax fields above.
            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then
                ed_ValorBaseImpostoSeletivo.Text = CDbl(0)
            End If
            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then
                ed_ValorImpostoSeletivo.Text = CDbl(0)
            End If
            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then
                ed_ValorBaseIbsCbs.Text = CDbl(0)
            End If
            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then
                ed_ValorIbsMunicipal.Text = CDbl(0)
            End If
            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then
                ed_ValorIbsEstadual.Text = CDbl(0)
            End If
            If Not IsNumeric(ed_ValorCbs.Text) Then
                ed_ValorCbs.Text = CDbl(0)
            End If

            ' Rounds the quantity to Numero_Casas_Decimais_Quantidade places, from 0 to 7. Any
            ' other value leaves the text exactly as typed. Example: with 3 places, 2.5 becomes
            ' "2,500". Format rounds, so 1.23456 with 2 places becomes "1,23".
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

            ' Whole-unit items are forced to an integer after the decimal formatting above, so
            ' this overrides it. If the form has no active control, the selection step is
            ' skipped.
            If X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    ' Shift+End is sent to the focused quantity box, which selects from the caret
                    ' to the end of the reformatted text.
                    SendKeys.Send("+{END}")
                End If
            End If

            ' Rounds all unit-price values, the two decimal members valorUnitarioSugerido and
            ' valorDiferencaIcmsSt, and the text boxes to Numero_Casas_Decimais_Vl_Unitario
            ' places. The members are rounded by formatting them to text and converting back with
            ' CDec. Example: 12.3456 with 2 places becomes 12,35. A setting outside 0–7 rounds
            ' nothing.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#0")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#0"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#0"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")

                Case 1
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#0.0")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,#0.0"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,#0.0"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")

                Case 2
                    ' With 2 places, FormatNumber is used instead of a pattern string. It also
                    ' groups thousands and gives two decimals.
                    txt_ValorUnitarioSt.Text = FormatNumber(CDbl(txt_ValorUnitarioSt.Text), 2)
                    valorUnitarioSugerido = CDec(FormatNumber(Convert.ToDouble(valorUnitarioSugerido), 2))
                    valorDiferencaIcmsSt = CDec(FormatNumber(Convert.ToDouble(valorDiferencaIcmsSt), 2))
                    txt_VlUnitario.Text = FormatNumber(CDbl(txt_VlUnitario.Text), 2)
                    txt_VlUnitario_Moeda.Text = FormatNumber(CDbl(txt_VlUnitario_Moeda.Text), 2)

                Case 3
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,###0.000")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,###0.000"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,###0.000"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")

                Case 4
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,####0.0000")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,####0.0000"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,####0.0000"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")


                Case 5
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#####0.00000")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,#####0.00000"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,#####0.00000"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")

                Case 6
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,######0.000000")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,######0.000000"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,######0.000000"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")

                Case 7
                    txt_ValorUnitarioSt.Text = Format(CDbl(txt_ValorUnitarioSt.Text), "#,#######0.0000000")
                    valorUnitarioSugerido = CDec(Format(valorUnitarioSugerido, "#,#######0.0000000"))
                    valorDiferencaIcmsSt = CDec(Format(valorDiferencaIcmsSt, "#,#######0.0000000"))
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")

            End Select

            ' Weights and the two reduction percentages always use three decimals, whatever the
            ' decimal settings.
            txt_Peso_Bruto.Text = Format(CDbl(txt_Peso_Bruto.Text), "#,###0.000")

            txt_Peso_Liquido.Text = Format(CDbl(txt_Peso_Liquido.Text), "#,###0.000")

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            txt_VlDesconto_Produto.Text = Format((txt_VlDesconto_Produto.Text), "Standard")
            txt_PrDesconto_Produto.Text = Format((txt_PrDesconto_Produto.Text), "Standard")
            txt_Aliquota_ICMS.Text = Format(txt_Aliquota_ICMS.Text, "Standard")
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,###0.000")
            ed_PrMargem_ST.Text = Format(ed_PrMargem_ST.Text, "Standard")
            ed_AliquotaICMS_ST.Text = Format(ed_AliquotaICMS_ST.Text, "Standard")
            txt_PrReducaoST.Text = Format(CDbl(txt_PrReducaoST.Text), "#,###0.000")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
            ' The item total is computed again from the rounded quantity and unit price, replacing
            ' any earlier value. Example: quantity 3 and unit price 12,499 with 2 price places
            ' gives 12,50 and a total of "37,50".
            ed_VlTotal.Text = Format(CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text), "Standard")
            ' Like ed_VlTotal, the foreign-currency total uses the quantity and unit price
            ' after rounding.
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")


            ' When the IPI rate is positive, the total with IPI is total × (1 + rate/100).
            ' Example: 100,00 at 10% gives 110. The value is stored unformatted until the final
            ' formatting at the end.
            If CDbl(txt_AliquotaIPI.Text) > 0 Then
                ed_VlTotal_Com_IPI.Text = CDbl(ed_VlTotal.Text) + (CDbl(ed_VlTotal.Text) * CDbl(txt_AliquotaIPI.Text) / 100)
            Else
                ed_VlTotal_Com_IPI.Text = CDbl(ed_VlTotal.Text)
            End If


            ' A positive discount percentage takes precedence over a typed discount value. The
            ' value is recalculated from the item total and overwrites whatever was entered.
            ' Example: 200,00 at 5% gives a discount of 10. The net total cleared here is always
            ' rewritten by the branch that follows.
            If CDec(txt_PrDesconto_Produto.Text) > 0 Then
                txt_VlDesconto_Produto.Text = CDbl(0D)
                ed_VlTotal_Liquido_Item.Text = CDbl(0D)
                txt_VlDesconto_Produto.Text = CDbl(ed_VlTotal.Text) * ((CDbl(txt_PrDesconto_Produto.Text) / 100))
            End If
            ' Net item total is the item total minus the discount, floored at zero. Example: 200 −
            ' 10 = 190, but a discount of 250 on 200 gives 0. With no discount, the net total
            ' copies the already formatted item total.
            If CDbl(txt_VlDesconto_Produto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > CDbl(txt_VlDesconto_Produto.Text) Then
                    ed_VlTotal_Liquido_Item.Text = Format(CDbl(ed_VlTotal.Text) - CDbl(txt_VlDesconto_Produto.Text), "Standard")
                Else
                    ed_VlTotal_Liquido_Item.Text = CDbl(0)
                End If

            Else

                ed_VlTotal_Liquido_Item.Text = ed_VlTotal.Text

            End If


            ' A second DoEvents lets the UI repaint before the final formatting pass.
            Application.DoEvents()

            ' ed_VlTotal is already in "Standard" form. ed_VlTotal_Com_IPI and edVlFcpSt still
            ' hold unformatted text and are formatted here.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ed_VlTotal_Com_IPI.Text = Format(ed_VlTotal_Com_IPI.Text, "Standard")

            edVlFcpSt.Text = Format(edVlFcpSt.Text, "Standard")

            ' The status is reset only on success. After an exception the wait message stays on
            ' the status bar, because the Catch block does not change it.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The message passed on includes the method name, obtained by reflection. An exception
            ' stops the routine partway through, so the fields processed before the failure keep
            ' their new defaults and formatting.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
