' Cleans up and formats the numeric fields of a purchase-order item entry form, and loads that
' order's items into a grid. Formata_Campos replaces any non-numeric field with a default, then
' reformats quantities and unit prices to the configured decimal counts. It recomputes the line
' totals from the formatted quantity and prices, and derives the ICMS ST value when a rate is set
' but no value is. Carrega_Grid_Itens queries a view for the items of the order shown in
' ed_Ordem_Compra and binds them to dgv_Detalhamento. It then restores the row selection and
' scroll position held in Linha_Atual and iTopRow. Both methods report progress in st_Status and
' pass exceptions to Trata_Erros.
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

#Region "Rotinas"
    ''' <summary>
    ''' Normalises every numeric field of the item and its totals in place, so it can be called
    ''' after any edit and leaves the form consistent; the order matters because defaults must exist
    ''' before any CDbl conversion and formatting must precede the total calculations.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status text repaint before the rest of the work runs on the UI thread.
            Application.DoEvents()

            ' Each guard swaps unparseable or empty text for a numeric default, because the CDbl
            ' calls further down would otherwise throw and land in the Catch with fields half
            ' formatted.
            If Not IsNumeric(ed_VlPIS_Frete.Text) Then
                ed_VlPIS_Frete.Text = 0
            End If

            If Not IsNumeric(ed_VlCofins_Frete.Text) Then
                ed_VlCofins_Frete.Text = 0
            End If

            If Not IsNumeric(ed_VlICMS_Frete.Text) Then
                ed_VlICMS_Frete.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal_Geral.Text) Then
                ed_VlTotal_Geral.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = 0
            End If

            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            ' Quantity defaults to 1 instead of 0, so a blank quantity gives a line total equal to
            ' the unit price rather than zero.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(txt_AliquotaICMS.Text) Then txt_AliquotaICMS.Text = 0
            If Not IsNumeric(txt_AliquotaICMS_ST.Text) Then txt_AliquotaICMS_ST.Text = 0
            If Not IsNumeric(txt_AliquotaIPI.Text) Then txt_AliquotaIPI.Text = 0
            If Not IsNumeric(txt_AliquotaFunrural.Text) Then txt_AliquotaFunrural.Text = 0

            If Not IsNumeric(txt_VlSubstTributaria.Text) Then txt_VlSubstTributaria.Text = 0
            If Not IsNumeric(txt_VlPis.Text) Then txt_VlPis.Text = 0
            If Not IsNumeric(txt_VlCofins.Text) Then txt_VlCofins.Text = 0
            If Not IsNumeric(txt_PrPis.Text) Then txt_PrPis.Text = 0
            If Not IsNumeric(txt_PrCofins.Text) Then txt_PrCofins.Text = 0
            If Not IsNumeric(txt_PrMargem_ST.Text) Then txt_PrMargem_ST.Text = 0
            If Not IsNumeric(txt_PrReducao.Text) Then txt_PrReducao.Text = 0
            If Not IsNumeric(lbl_VlUnitario_Convertido.Text) Then lbl_VlUnitario_Convertido.Text = 0
            If Not IsNumeric(lbl_NrQuantidade_Convertida.Text) Then lbl_NrQuantidade_Convertida.Text = 0
            If Not IsNumeric(ed_VlCusto.Text) Then ed_VlCusto.Text = 0

            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Funrural.Text) Then ed_TotalVl_Funrural.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMS.Text) Then ed_TotalVl_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMSSubst.Text) Then ed_TotalVl_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_IPI.Text) Then ed_TotalVl_IPI.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMS.Text) Then ed_TotalVlBase_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMSSubst.Text) Then ed_TotalVlBase_ICMSSubst.Text = 0
            ' This guard checks a field of the class rather than a control's text.
            If Not IsNumeric(Nr_Fator_Conversao) Then Nr_Fator_Conversao = 0

            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

            ' Quantity precision is taken from Numero_Casas_Decimais_Quantidade; only 0 to 7 are
            ' handled, and any other value leaves both quantity texts exactly as typed. For
            ' example, with 3, a quantity of 1234.5 is shown with three decimals and group
            ' separators.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#0")

                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#0.0")

                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,##0.00")

                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,###0.000")

                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,####0.0000")

                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#####0.00000")

                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,######0.000000")

                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
                    lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "#,#######0.0000000")

            End Select

            ' For whole-number units this rounds the quantity to an integer, overriding whatever
            ' precision the Select above applied.
            If X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' When ValidaExisteItensAImportarArquivo returns False and the quantity box has
                ' focus, Shift+End is sent so the text from the caret to the end is selected after
                ' the rewrite.
                If Not ValidaExisteItensAImportarArquivo() Then
                    If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                        SendKeys.Send("+{END}")
                    End If
                End If
            End If

            ' Unit prices in the local currency, in the foreign currency and after conversion
            ' share the precision in Numero_Casas_Decimais_Vl_Unitario, again only for 0 to 7.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#0")

                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#0.0")

                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,##0.00")

                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,###0.000")

                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,####0.0000")

                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#####0.00000")

                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,######0.000000")

                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")

            End Select

            ' Freight taxes, rates and totals use the named Standard format, whatever the
            ' configured decimal counts are.
            ed_VlPIS_Frete.Text = Format(ed_VlPIS_Frete.Text, "Standard")
            ed_VlCofins_Frete.Text = Format(ed_VlCofins_Frete.Text, "Standard")
            ed_VlICMS_Frete.Text = Format(ed_VlICMS_Frete.Text, "Standard")

            txt_AliquotaICMS.Text = Format(txt_AliquotaICMS.Text, "Standard")
            txt_AliquotaICMS_ST.Text = Format(txt_AliquotaICMS_ST.Text, "Standard")
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            txt_AliquotaFunrural.Text = Format(txt_AliquotaFunrural.Text, "Standard")
            txt_VlSubstTributaria.Text = Format(txt_VlSubstTributaria.Text, "Standard")

            ' Reduction percentage and cost use fixed precisions of three and four decimals,
            ' independent of the configured settings.
            txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,###0.000")
            txt_PrMargem_ST.Text = Format(txt_PrMargem_ST.Text, "Standard")
            ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,####0.0000")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Funrural.Text = Format(ed_TotalVl_Funrural.Text, "Standard")
            ed_TotalVl_ICMS.Text = Format(ed_TotalVl_ICMS.Text, "Standard")
            ed_TotalVl_ICMSSubst.Text = Format(ed_TotalVl_ICMSSubst.Text, "Standard")
            ed_TotalVl_IPI.Text = Format(ed_TotalVl_IPI.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalVlBase_ICMS.Text = Format(ed_TotalVlBase_ICMS.Text, "Standard")

            ed_VlTotal_Geral.Text = Format(ed_VlTotal_Geral.Text, "Standard")

            ' The line total is recomputed from the already formatted texts, so any rounding
            ' applied above carries into it; e.g. quantity 3 and unit price 1.50 give 4.50.
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ' The foreign-currency total uses the same quantity with the foreign unit price.
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")

            txt_VlPis.Text = Format(txt_VlPis.Text, "Standard")
            txt_VlCofins.Text = Format(txt_VlCofins.Text, "Standard")

            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            ' ST is derived only when an ST rate exists and no positive ST value is present, so a
            ' value the user typed is kept. Example: total 1000, reduction 10, ICMS 12, margin 40,
            ' ST rate 18 gives base 900, ICMS 108, 900 + 360 = 1260, 1260 × 18% = 226.80, minus
            ' 108 = 118.80.
            If CDbl(txt_AliquotaICMS_ST.Text) > 0 And
                   CDbl(txt_VlSubstTributaria.Text) <= 0 Then
                Dim lValorIcms As String = "0"
                Dim lVlBase_ICMS As String = "0"
                ' With a zero ICMS rate the base and the ICMS both stay "0", so the three steps
                ' below produce 0 for ST.
                If CDbl(txt_AliquotaICMS.Text) > 0 Then
                    If CDbl(txt_PrReducao.Text) > 0 Then
                        lVlBase_ICMS = CDbl(ed_VlTotal.Text)
                        lVlBase_ICMS = CDbl(lVlBase_ICMS) - (CDbl(txt_PrReducao.Text) / 100 * CDbl(lVlBase_ICMS))
                    Else
                        lVlBase_ICMS = CDbl(ed_VlTotal.Text)
                    End If
                    lValorIcms = CDbl(lVlBase_ICMS) * CDbl(txt_AliquotaICMS.Text) / 100
                End If
                ' The three assignments build ST in stages through the text box: base plus margin,
                ' then times the ST rate, then minus the own ICMS.
                txt_VlSubstTributaria.Text = CDbl(lVlBase_ICMS) + (CDbl(lVlBase_ICMS) * CDbl(txt_PrMargem_ST.Text) / 100)
                txt_VlSubstTributaria.Text = CDbl(txt_VlSubstTributaria.Text) * CDbl(txt_AliquotaICMS_ST.Text) / 100
                txt_VlSubstTributaria.Text = CDbl(txt_VlSubstTributaria.Text) - CDbl(lValorIcms)
            End If

            ed_TotalVlBase_ICMSSubst.Text = Format(ed_TotalVlBase_ICMSSubst.Text, "Standard")
            ' Runs on every call, so both a derived ST value and one the user typed end up in the
            ' same format.
            txt_VlSubstTributaria.Text = Format(txt_VlSubstTributaria.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The message carries the method name, taken by reflection, so the handler can tell
            ' which routine failed; the status text keeps its "Aguarde..." message.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the item grid for the current order, reselecting the row given by Linha_Atual and
    ''' scrolling back to iTopRow so the user keeps their place after a refresh.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Dim oDs As New DataSet
        Dim oBs As New BindingSource
        Dim sSelect As String

        Try
            ' CLng throws for a blank or non-numeric order number, which sends control to the
            ' Catch before any query is made.
            sSelect = "SELECT * FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA WHERE (CD_ORDEM_COMPRA = " & CLng(ed_Ordem_Compra.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens." : Application.DoEvents()

            Call Loading_Inicia(False)
            ' The table name passed here must match the one read back through oDs.Tables below, or
            ' the DataMember lookup fails.
            Call Set_Data_Pesquisa(sSelect, oDs, "SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA", 0)

            oBs.DataSource = oDs
            oBs.DataMember = oDs.Tables("SEL_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA").TableName
            dgv_Detalhamento.DataSource = oBs

            ' An empty result keeps the "Nenhum Registro Localizado." status, because "Pronto."
            ' below is set only when rows exist.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection() ' remove the highlighting from the grid
                ' A negative Linha_Atual skips the restore and leaves the grid with no selection.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows.Item(0).Selected = False ' remove the highlighting from the first row
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True 'select this row
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True 'select the first cell from this row
                    ' iTopRow puts back the first visible row so the grid does not jump to the top
                    ' after rebinding.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            Call Loading_Fim(False)

            Dim info As String = String.Empty
            If dgv_Detalhamento.RowCount > 0 Then st_Status.Text = "Pronto."
            Exit Sub

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

#End Region

End Class
