' Formata_Campos normalizes and redisplays the numeric fields of an entry invoice item form in one
' pass. First, each guarded field whose text is not numeric is reset to 0, or to 1 for quantities,
' so the later CDbl conversions and Format calls have a number to work on. Quantities then follow
' Numero_Casas_Decimais_Quantidade and the whole-unit flag. Unit prices and operation cost follow
' Numero_Casas_Decimais_Vl_Unitario, and most other amounts get the two-decimal Standard format.
' The item totals are recomputed from the already formatted quantity and price texts, progress is
' shown in st_Status, and any exception goes to Procedures.Trata_Erros.
Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the form process pending messages, so the waiting text in st_Status is
            ' painted before the long run of formatting below holds the UI thread.
            Application.DoEvents()

            ' In this guard pass, any field whose text IsNumeric rejects, such as a blank box or
            ' letters, is set to 0, which VB turns into the text "0". Without it, the CDbl calls
            ' further down would throw, jump to the Catch and leave every later field unformatted.
            If Not IsNumeric(ed_VlPIS_Frete.Text) Then ed_VlPIS_Frete.Text = 0
            If Not IsNumeric(ed_VlCofins_Frete.Text) Then ed_VlCofins_Frete.Text = 0
            If Not IsNumeric(ed_VlICMS_Frete.Text) Then ed_VlICMS_Frete.Text = 0
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then txt_VlUnitario_Moeda.Text = 0
            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then ed_VlTotal_Moeda.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            ' Quantities fall back to 1 rather than 0. The item totals below multiply quantity by
            ' unit price, so an empty quantity box gives a total equal to the unit price instead
            ' of zero.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1
            If Not IsNumeric(txtQuantidadeReal.Text) Then txtQuantidadeReal.Text = 1
            If Not IsNumeric(txt_AliquotaICMS.Text) Then txt_AliquotaICMS.Text = 0
            If Not IsNumeric(txt_AliquotaICMS_ST.Text) Then txt_AliquotaICMS_ST.Text = 0
            If Not IsNumeric(txt_AliquotaIPI.Text) Then txt_AliquotaIPI.Text = 0
            If Not IsNumeric(txt_PrReducao.Text) Then txt_PrReducao.Text = 0
            If Not IsNumeric(txt_PrReducaoST.Text) Then txt_PrReducaoST.Text = 0
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0
            If Not IsNumeric(txt_PrFcpSt.Text) Then txt_PrFcpSt.Text = 0
            If Not IsNumeric(txtPorcentagemFCP.Text) Then txtPorcentagemFCP.Text = 0
            If Not IsNumeric(txtValorFCP.Text) Then txtValorFCP.Text = 0
            If Not IsNumeric(txt_PrMargem_ST.Text) Then txt_PrMargem_ST.Text = 0
            If Not IsNumeric(txt_VlST_Pago.Text) Then txt_VlST_Pago.Text = 0
            If Not IsNumeric(txt_VlFcpSt.Text) Then txt_VlFcpSt.Text = 0
            If Not IsNumeric(txt_Base_ICMS_Retido.Text) Then txt_Base_ICMS_Retido.Text = 0
            If Not IsNumeric(txt_Pr_ST_Retido.Text) Then txt_Pr_ST_Retido.Text = 0
            If Not IsNumeric(txt_Vl_ICMSST_Retido.Text) Then txt_Vl_ICMSST_Retido.Text = 0
            If Not IsNumeric(txt_Vl_Despesas_Acessorias.Text) Then txt_Vl_Despesas_Acessorias.Text = 0
            If Not IsNumeric(txt_VlOutros_Creditos.Text) Then txt_VlOutros_Creditos.Text = 0
            If Not IsNumeric(lbl_VlUnitario_Convertido.Text) Then lbl_VlUnitario_Convertido.Text = 0
            If Not IsNumeric(lbl_NrQuantidade_Convertida.Text) Then lbl_NrQuantidade_Convertida.Text = 0
            If Not IsNumeric(txtICMSSubstituto.Text) Then txtICMSSubstituto.Text = 0
            If Not IsNumeric(txtValorICMSMono.Text) Then txtValorICMSMono.Text = 0

            ' The same guard runs for the invoice total fields, so their formatting below starts
            ' from numeric text.
            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Funrural.Text) Then ed_TotalVl_Funrural.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMS.Text) Then ed_TotalVl_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMS_Mono.Text) Then ed_TotalVl_ICMS_Mono.Text = 0
            If Not IsNumeric(ed_TotalVl_ICMSSubst.Text) Then ed_TotalVl_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_IPI.Text) Then ed_TotalVl_IPI.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMS.Text) Then ed_TotalVlBase_ICMS.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ICMSSubst.Text) Then ed_TotalVlBase_ICMSSubst.Text = 0
            If Not IsNumeric(ed_TotalVl_Cofins.Text) Then ed_TotalVl_Cofins.Text = 0
            If Not IsNumeric(ed_TotalVl_PIS.Text) Then ed_TotalVl_PIS.Text = 0
            If Not IsNumeric(ed_TotalVl_Custo_Operacao.Text) Then ed_TotalVl_Custo_Operacao.Text = 0

            If Not IsNumeric(ed_TotalVl_Custo_Final.Text) Then ed_TotalVl_Custo_Final.Text = 0
            If Not IsNumeric(ed_VlFcp.Text) Then ed_VlFcp.Text = 0
            If Not IsNumeric(ed_VlFcpSt.Text) Then ed_VlFcpSt.Text = 0
            ' Nr_Fator_Conversao is a variable rather than a control, and it gets the same zero
            ' fallback.
            If Not IsNumeric(Nr_Fator_Conversao) Then Nr_Fator_Conversao = 0

            If Not IsNumeric(txt_BaseIcmsUfDest.Text) Then txt_BaseIcmsUfDest.Text = 0
            If Not IsNumeric(txt_BaseFcpUfDest.Text) Then txt_BaseFcpUfDest.Text = 0
            If Not IsNumeric(txt_VlFcpUfDest.Text) Then txt_VlFcpUfDest.Text = 0
            If Not IsNumeric(txt_VlIcmsUfDest.Text) Then txt_VlIcmsUfDest.Text = 0

            ' The IBS, CBS and selective tax rate fields must be numeric here because they are
            ' passed through CDbl further down.
            If Not IsNumeric(txtAliquotaIBSMunicipal.Text) Then txtAliquotaIBSMunicipal.Text = 0
            If Not IsNumeric(txtAliquotaIBSEstadual.Text) Then txtAliquotaIBSEstadual.Text = 0
            If Not IsNumeric(txtAliquotaCBS.Text) Then txtAliquotaCBS.Text = 0
            If Not IsNumeric(txtAliquotaImpostoSeletivo.Text) Then txtAliquotaImpostoSeletivo.Text = 0
            If Not IsNumeric(txtValorBaseIbsCbs.Text) Then txtValorBaseIbsCbs.Text = 0
            If Not IsNumeric(txtValorBaseImpostoSeletivo.Text) Then txtValorBaseImpostoSeletivo.Text = 0

            ' Quantities use the N format with Numero_Casas_Decimais_Quantidade decimals and group
            ' separators. For example, with 3 decimals a quantity of 1234.5 is shown as 1,234.500
            ' in an en-US culture.
            txt_NrQuantidade.Text = CDbl(txt_NrQuantidade.Text).ToString("N" & Numero_Casas_Decimais_Quantidade)
            lbl_NrQuantidade_Convertida.Text = (CDbl(lbl_NrQuantidade_Convertida.Text)).ToString("N" & Numero_Casas_Decimais_Quantidade)
            txtQuantidadeReal.Text = CDbl(txtQuantidadeReal.Text).ToString("N" & Numero_Casas_Decimais_Quantidade)

            ' When the unit is whole, both quantity boxes are rounded to no decimals, so 2.4 shows
            ' as 2. This check uses X_Unidade_Inteira as it stands on entry, because the flag is
            ' only reloaded from the conversion unit afterwards.
            If X_Unidade_Inteira = True Then 'Acrescentado em 02.01.2023
                txt_NrQuantidade.Text = CDbl(txt_NrQuantidade.Text).ToString("N" & 0)
                txtQuantidadeReal.Text = CDbl(txtQuantidadeReal.Text).ToString("N" & 0)
                ' If the quantity box has focus, Shift+End is sent to select the text from the
                ' caret to the end after its content was replaced.
                If ActiveControl.Name = txt_NrQuantidade.Name Then SendKeys.Send("+{END}")
            End If

            ' When a conversion unit code is filled in, the whole-unit flag is reloaded from that
            ' unit through _materialRepositorio, and the new value stays set for later calls. CInt
            ' throws on a non-integer code, which sends control to the Catch.
            If Not String.IsNullOrEmpty(txt_Unidade_Conversao.Text) Then
                X_Unidade_Inteira = _materialRepositorio.ObterMaterialUnidade(CInt(txt_Unidade_Conversao.Text)).Inteira 'Acrescentado em 26.01.2023
            End If
            If X_Unidade_Inteira = True Then 'Acrescentado em 20.01.2023
                ' Format with "0" rounds the converted quantity to an integer without group
                ' separators, so 12.6 becomes 13.
                lbl_NrQuantidade_Convertida.Text = Format(CDbl(lbl_NrQuantidade_Convertida.Text), "0")
            End If

            'Decimais do Valor Unitário
            Select Case Numero_Casas_Decimais_Vl_Unitario
                ' The unit price, its currency counterpart, the operation cost total and the
                ' converted unit price all take their decimal count from
                ' Numero_Casas_Decimais_Vl_Unitario. A value outside 0 to 7 matches no Case, and
                ' these four fields then keep their text unchanged.
                Case 0
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    ' With no decimals the pattern has no group separator, so 1234.6 becomes 1235.
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#0")

                Case 1
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    ' One decimal with grouping, so 1234.56 becomes 1,234.6.
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,#0.0")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#0.0")

                Case 2
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,##0.00")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,##0.00")

                Case 3
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,###0.000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,###0.000")

                Case 4
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,####0.0000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,####0.0000")

                Case 5
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,#####0.00000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#####0.00000")

                Case 6
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,######0.000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,######0.000000")

                Case 7
                    ' Item
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")
                    ed_TotalVl_Custo_Operacao.Text = Format(CDbl(ed_TotalVl_Custo_Operacao.Text), "#,#######0.0000000")
                    lbl_VlUnitario_Convertido.Text = Format(CDbl(lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")

            End Select

            ' Standard is the named format with thousand separators and two decimals, so 1234.5 is
            ' shown as 1,234.50. These texts are handed to Format directly, without CDbl.
            ed_VlPIS_Frete.Text = Format(ed_VlPIS_Frete.Text, "Standard")
            ed_VlCofins_Frete.Text = Format(ed_VlCofins_Frete.Text, "Standard")
            ed_VlICMS_Frete.Text = Format(ed_VlICMS_Frete.Text, "Standard")
            txt_AliquotaICMS.Text = Format(txt_AliquotaICMS.Text, "Standard")
            txt_AliquotaICMS_ST.Text = Format(txt_AliquotaICMS_ST.Text, "Standard")
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            ' Both reduction percentages always keep four decimals, whatever the configured unit
            ' price decimals are, for example 33.3333.
            txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,###0.0000")
            txt_PrReducaoST.Text = Format(CDbl(txt_PrReducaoST.Text), "#,###0.0000")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            ' The FCP-ST value box keeps six fixed decimals, while the other FCP fields below use
            ' Standard.
            txt_VlFcpSt.Text = Format(CDbl(txt_VlFcpSt.Text), "#,######0.000000")
            ed_VlFcp.Text = Format(ed_VlFcp.Text, "Standard")
            ed_VlFcpSt.Text = Format(ed_VlFcpSt.Text, "Standard")
            txt_PrFcpSt.Text = Format(txt_PrFcpSt.Text, "Standard")
            txt_Base_ICMS_Retido.Text = Format(txt_Base_ICMS_Retido.Text, "Standard")
            txt_Pr_ST_Retido.Text = Format(txt_Pr_ST_Retido.Text, "Standard")
            txt_Vl_ICMSST_Retido.Text = Format(txt_Vl_ICMSST_Retido.Text, "Standard")
            txtPorcentagemFCP.Text = Format(txtPorcentagemFCP.Text, "Standard")
            txtValorFCP.Text = Format(txtValorFCP.Text, "Standard")
            txt_PrMargem_ST.Text = Format(txt_PrMargem_ST.Text, "Standard")
            txt_Vl_Despesas_Acessorias.Text = Format(txt_Vl_Despesas_Acessorias.Text, "Standard")
            txt_VlST_Pago.Text = Format(txt_VlST_Pago.Text, "Standard")
            txt_VlOutros_Creditos.Text = Format(txt_VlOutros_Creditos.Text, "Standard")
            txtICMSSubstituto.Text = Format(txtICMSSubstituto.Text, "Standard")
            txtValorICMSMono.Text = Format(txtValorICMSMono.Text, "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Funrural.Text = Format(ed_TotalVl_Funrural.Text, "Standard")
            ed_TotalVl_ICMS.Text = Format(ed_TotalVl_ICMS.Text, "Standard")
            ed_TotalVl_ICMS_Mono.Text = Format(ed_TotalVl_ICMS_Mono.Text, "Standard")
            ed_TotalVl_ICMSSubst.Text = Format(ed_TotalVl_ICMSSubst.Text, "Standard")
            ed_TotalVl_IPI.Text = Format(ed_TotalVl_IPI.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalVlBase_ICMS.Text = Format(ed_TotalVlBase_ICMS.Text, "Standard")
            ed_TotalVlBase_ICMSSubst.Text = Format(ed_TotalVlBase_ICMSSubst.Text, "Standard")
            ed_TotalVl_PIS.Text = Format(ed_TotalVl_PIS.Text, "Standard")
            ed_TotalVl_Cofins.Text = Format(ed_TotalVl_Cofins.Text, "Standard")
            ' The final cost total uses three fixed decimals instead of Standard.
            ed_TotalVl_Custo_Final.Text = Format(CDbl(ed_TotalVl_Custo_Final.Text), "#,###0.000")

            ' Item
            ed_VlTotal.Text = CType(txt_NrQuantidade.Text, Double) * CType(txt_VlUnitario.Text, Double)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ' Item
            ed_VlTotal_Moeda.Text = CType(txt_NrQuantidade.Text, Double) * CType(txt_VlUnitario_Moeda.Text, Double)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")

            txt_BaseIcmsUfDest.Text = Format(txt_BaseIcmsUfDest.Text, "Standard")
            txt_BaseFcpUfDest.Text = Format(txt_BaseFcpUfDest.Text, "Standard")
            txt_VlFcpUfDest.Text = Format(txt_VlFcpUfDest.Text, "Standard")
            txt_VlIcmsUfDest.Text = Format(txt_VlIcmsUfDest.Text, "Standard")
            textVlIcmsUfRemet.Text = Format(textVlIcmsUfRemet.Text, "Standard")

            ' The IBS and CBS rates are converted with CDbl and shown with two decimals, so 0.1
            ' becomes 0.10.
            txtAliquotaIBSMunicipal.Text = Format(CDbl(txtAliquotaIBSMunicipal.Text), "#,##0.00")
            txtAliquotaIBSEstadual.Text = Format(CDbl(txtAliquotaIBSEstadual.Text), "#,##0.00")
            txtAliquotaCBS.Text = Format(CDbl(txtAliquotaCBS.Text), "#,##0.00")
            txtAliquotaImpostoSeletivo.Text = Format(CDbl(txtAliquotaImpostoSeletivo.Text), "#,##0.00")

            ed_TotalVlFUST.Text = Format(ed_TotalVlFUST.Text, "Standard")
            ed_TotalVlFunttel.Text = Format(ed_TotalVlFunttel.Text, "Standard")

            ' This routine computes none of the IBS, CBS, selective tax and grand total values. It
            ' only reformats whatever text they already hold.
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_TotalVl_Total.Text = Format(ed_TotalVl_Total.Text, "Standard")

            txtValorBaseIbsCbs.Text = Format(txtValorBaseIbsCbs.Text, "Standard")
            txtValorBaseImpostoSeletivo.Text = Format(txtValorBaseImpostoSeletivo.Text, "Standard")

            ' This line is reached only when every step succeeded. An exception skips it, so
            ' st_Status keeps the waiting text.
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' The error message is sent along with the method name, taken by reflection, and the
            ' form's Name, so the report shows where the formatting failed.
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
