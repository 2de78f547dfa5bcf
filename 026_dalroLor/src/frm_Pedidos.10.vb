' Manages the order form's record cycle and totals: preparing the form for a new order,
' normalising and formatting its numeric text boxes, testing whether the order has any product
' value, and reloading the order's totals from the database. Novo and Carrega_Totais_NF both
' finish by calling Formata_Campos, so every numeric box ends up holding text that CDbl and Format
' can read. The methods share the TbPedidos and TbPedidos_Total ADO recordsets, the status bar on
' frm_Principal and module-level values such as Vl_Desconto_Itens. Every method sends exceptions
' to Trata_Erros along with its own name instead of rethrowing.
Imports System.Text
Imports dalroLor.Funcoes

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando selects extra work: 0 runs the new-button checks and may save the current record, 2
    ''' closes the main recordset, and any other value skips both and only resets the form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text paint before the slower work below.
            Application.DoEvents()

            ' With Comando 0 the method leaves early when the New button is disabled, and it
            ' offers a save only while the Edit button is disabled.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                'Se o Botao Editar nao estiver habilitado entao grava
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
                        ' When the minimum-order check fails the method returns at once, so Gravar
                        ' never runs and the form is not reset.
                        If Verifica_Minimo_Pedido() = False Then Exit Sub

                        Gravar(0)
                    End If
                End If
            End If

            ' Passes the client code from txt_Cliente, or 0 when that box is empty, so the
            ' delivery-address controls are refreshed for the current client.
            _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", 0, txt_Cliente.Text), False, Nothing)

            If Comando = 2 Then
                ' Testing State first matters because ADO raises an error when Close is called on
                ' a recordset that is already closed.
                If TbPedidos.State = ADODB.ObjectStateEnum.adStateOpen Then TbPedidos.Close()
            End If

            Type_Cast(Me)
            ' Runs after Type_Cast so that any box left non-numeric is set back to a zero value
            ' before the buttons are switched with Controla_Botoes(1).
            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Appending the method name lets the error message show which routine failed.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes: first any box whose text IsNumeric rejects (empty text included) gets a
    ''' default, then each box is reformatted, so the CDbl and Format calls in the second pass
    ''' always receive numeric text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            If IsNumeric(txt_VlFrete.Text) = False Then
                txt_VlFrete.Text = 0
            End If

            If IsNumeric(txtValorFreteFOB.Text) = False Then
                txtValorFreteFOB.Text = 0
            End If

            If IsNumeric(ed_NrItens.Text) = False Then
                ed_NrItens.Text = 0
            End If

            If IsNumeric(ed_VlTotalNF.Text) = False Then
                ed_VlTotalNF.Text = 0
            End If

            If IsNumeric(ed_VlBase_ICMS.Text) = False Then
                ed_VlBase_ICMS.Text = 0
            End If

            If IsNumeric(ed_VlICMS.Text) = False Then
                ed_VlICMS.Text = 0
            End If

            If IsNumeric(ed_VlBase_ICMS_Subst.Text) = False Then
                ed_VlBase_ICMS_Subst.Text = 0
            End If

            If IsNumeric(ed_VlICMS_Subst.Text) = False Then
                ed_VlICMS_Subst.Text = 0
            End If

            If IsNumeric(ed_VlIPI.Text) = False Then
                ed_VlIPI.Text = 0
            End If

            If IsNumeric(ed_VlProdutos.Text) = False Then
                ed_VlProdutos.Text = 0
            End If

            If IsNumeric(txt_NrVolumes.Text) = False Then
                txt_NrVolumes.Text = 0
            End If

            If IsNumeric(txt_VlOutras.Text) = False Then
                txt_VlOutras.Text = 0
            End If

            If IsNumeric(ed_VlServicos.Text) = False Then
                ed_VlServicos.Text = 0
            End If

            If IsNumeric(txt_VlDesconto.Text) = False Then
                txt_VlDesconto.Text = 0
            End If

            If IsNumeric(txt_PrDesconto.Text) = False Then
                txt_PrDesconto.Text = 0
            End If

            ' The exchange rate defaults to 1 instead of 0. The string uses a comma decimal
            ' separator, which matches a culture that writes decimals with a comma.
            If IsNumeric(txt_VlCotacao.Text) = False Then
                txt_VlCotacao.Text = "1,0000"
            End If

            If IsNumeric(txt_NrPeso_Bruto.Text) = False Then
                txt_NrPeso_Bruto.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Liquido.Text) = False Then
                txt_NrPeso_Liquido.Text = 0
            End If

            If IsNumeric(txt_NrQuilometro_Final.Text) = False Then
                txt_NrQuilometro_Final.Text = 0
            End If

            If IsNumeric(txt_NrQuilometro_Inicial.Text) = False Then
                txt_NrQuilometro_Inicial.Text = 0
            End If

            If IsNumeric(ed_Vl_Desconto_Produtos.Text) = False Then
                ed_Vl_Desconto_Produtos.Text = 0
            End If

            If IsNumeric(ed_Vl_Desconto_Servico.Text) = False Then
                ed_Vl_Desconto_Servico.Text = 0
            End If

            If IsNumeric(Vl_TotalSemTroca.Text) = False Then
                Vl_TotalSemTroca.Text = 0
            End If

            ' This value is a variable, not a text box, and it is only reset to 0 here, never
            ' formatted.
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then
                Pr_Maximo_Desconto_Usuario = 0
            End If

            If IsNumeric(edVlFcpSt.Text) = False Then
                edVlFcpSt.Text = 0
            End If

            If IsNumeric(ed_ValorBaseImpostoSeletivo.Text) = False Then
                ed_ValorBaseImpostoSeletivo.Text = 0
            End If

            If IsNumeric(ed_ValorImpostoSeletivo.Text) = False Then
                ed_ValorImpostoSeletivo.Text = 0
            End If

            If IsNumeric(ed_ValorBaseIbsCbs.Text) = False Then
                ed_ValorBaseIbsCbs.Text = 0
            End If

            If IsNumeric(ed_ValorIbsMunicipal.Text) = False Then
                ed_ValorIbsMunicipal.Text = 0
            End If

            If IsNumeric(ed_ValorIbsEstadual.Text) = False Then
                ed_ValorIbsEstadual.Text = 0
            End If

            If IsNumeric(ed_ValorCbs.Text) = False Then
                ed_ValorCbs.Text = 0
            End If

            'Casas Decimais
            txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "Standard")
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "Standard")
            ' The exchange rate keeps four decimals, so 1 is shown as "1,0000".
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")

            ed_VlBase_ICMS.Text = Format(ed_VlBase_ICMS.Text, "Standard")
            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")
            ed_VlBase_ICMS_Subst.Text = Format(ed_VlBase_ICMS_Subst.Text, "Standard")
            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")
            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            txt_VlFrete.Text = Format(txt_VlFrete.Text, "Standard")
            txtValorFreteFOB.Text = Format(txtValorFreteFOB.Text, "Standard")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            txt_NrVolumes.Text = Format(txt_NrVolumes.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            ' Both weights keep three decimals, so 12,5 is shown as "12,500".
            txt_NrPeso_Bruto.Text = Format(CDbl(txt_NrPeso_Bruto.Text), "#,###0.000")
            txt_NrPeso_Liquido.Text = Format(CDbl(txt_NrPeso_Liquido.Text), "#,###0.000")
            txt_NrQuilometro_Inicial.Text = Format(txt_NrQuilometro_Inicial.Text, "Standard")
            txt_NrQuilometro_Final.Text = Format(txt_NrQuilometro_Final.Text, "Standard")
            ed_Vl_Desconto_Produtos.Text = Format(ed_Vl_Desconto_Produtos.Text, "Standard")
            ed_Vl_Desconto_Servico.Text = Format(ed_Vl_Desconto_Servico.Text, "Standard")
            edVlFcpSt.Text = Format(edVlFcpSt.Text, "Standard")
            Vl_TotalSemTroca.Text = Format(Vl_TotalSemTroca.Text, "Standard")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the product total is zero or negative, meaning no product value has been
    ''' entered. If the text cannot be converted, the error is reported and the function returns
    ''' False, the default Boolean value.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If CDbl(ed_VlProdutos.Text) <= 0 Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the order header totals for the code in lbl_Cod, copies them into the form's text
    ''' boxes and module-level variables, and then reformats everything through Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Dim Sentenca As StringBuilder
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais do Pedido."
            Application.DoEvents()

            ' Closing first lets Abrir_RecordSet reopen the same recordset object with the new
            ' query.
            If TbPedidos_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbPedidos_Total.Close()

            Sentenca = New StringBuilder
            ' Each SUM is wrapped in ISNULL(...,0), so a matched order never yields NULL totals.
            ' The WHERE clause picks a single order code and GROUP BY uses that same key, so the
            ' result holds at most one row.
            Sentenca.AppendLine("SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS, ISNULL(SUM(VL_DESCONTO_SERVICO),0) AS VL_DESCONTO_SERVICO,  ISNULL(SUM(TBL_PEDIDOS.VL_DESCONTO),0) AS VL_DESCONTO")
            Sentenca.AppendLine("	 , ISNULL(SUM(TBL_PEDIDOS.VL_PRE_EMPREGO),0) AS VL_PRE_EMPREGO, ISNULL(SUM(TBL_PEDIDOS.VL_FRETE),0) AS VL_FRETE, ISNULL(SUM(TBL_PEDIDOS.VL_OUTRAS),0) AS VL_OUTRAS")
            Sentenca.AppendLine("	 , ISNULL(SUM(VL_PRODUTOS),0) AS VL_MATERIAIS, ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, ISNULL(SUM(TBL_PEDIDOS.VL_BASE_ICMS),0) AS VL_BASE_ICMS")
            Sentenca.AppendLine("	 , ISNULL(SUM(TBL_PEDIDOS.VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, ISNULL(SUM(TBL_PEDIDOS.VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(TBL_PEDIDOS.VL_IPI),0) AS VL_IPI")
            Sentenca.AppendLine("	 , ISNULL(SUM(TBL_PEDIDOS.VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, ISNULL(SUM(TBL_PEDIDOS.VL_TOTAL),0) AS VL_TOTAL, ISNULL(SUM(TBL_PEDIDOS.VL_FCP_ST),0) AS VL_FCP_ST")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_MATERIAIS),0) AS VL_MATERIAIS, ISNULL(SUM(TBL_PEDIDOS.VL_SERVICOS),0) AS VL_SERVICOS")
            Sentenca.AppendLine("	 , ISNULL(SUM(TBL_PEDIDOS.VL_DESCONTO_PIS_COFINS),0) AS VL_DESCONTO_PIS_COFINS ")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_BASE_CBS),0) AS VL_BASE_CBS")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL")
            Sentenca.AppendLine("     , ISNULL(SUM(TBL_PEDIDOS.VL_CBS),0) AS VL_CBS")
            Sentenca.AppendLine("  FROM DBO.TBL_PEDIDOS ")
            ' If no order has this code the recordset is empty, reading Fields raises an ADO
            ' BOF/EOF error, and control passes to the Catch block.
            Sentenca.AppendLine(String.Format("WHERE (TBL_PEDIDOS.CD_PEDIDO = {0})", lbl_Cod.Text))
            Sentenca.AppendLine("GROUP BY TBL_PEDIDOS.CD_PEDIDO")

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPedidos_Total, Sentenca.ToString)

            ' Requery re-executes the query so the values read below reflect the rows as they are
            ' stored now.
            TbPedidos_Total.Requery(-1)

            ' These two discounts are kept in form-level variables as well as in the boxes, for
            ' use by other code on the form.
            Vl_Desconto_Itens = TbPedidos_Total.Fields("VL_DESCONTO_ITENS").Value

            Vl_Desconto_Servico = TbPedidos_Total.Fields("VL_DESCONTO_SERVICO").Value

            ed_VlBase_ICMS.Text = TbPedidos_Total.Fields("VL_BASE_ICMS").Value
            ed_VlICMS.Text = TbPedidos_Total.Fields("Vl_ICMS").Value

            ed_VlBase_ICMS_Subst.Text = TbPedidos_Total.Fields("VL_BASE_ICMS_SUBST").Value
            ed_VlICMS_Subst.Text = TbPedidos_Total.Fields("Vl_ICMS_SUBST").Value
            ed_VlIPI.Text = TbPedidos_Total.Fields("Vl_IPI").Value

            ed_VlProdutos.Text = TbPedidos_Total.Fields("VL_MATERIAIS").Value
            ed_VlServicos.Text = TbPedidos_Total.Fields("VL_SERVICOS").Value

            ' The product discount shown adds the item discounts to the PIS/COFINS discount. For
            ' example, 10,00 + 2,50 is displayed as 12,50.
            ed_Vl_Desconto_Produtos.Text = TbPedidos_Total.Fields("VL_DESCONTO_ITENS").Value + CDbl(TbPedidos_Total.Fields("VL_DESCONTO_PIS_COFINS").Value)

            ed_Vl_Desconto_Servico.Text = TbPedidos_Total.Fields("VL_DESCONTO_SERVICO").Value
            ed_ValorBaseImpostoSeletivo.Text = TbPedidos_Total.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
            ed_ValorBaseIbsCbs.Text = TbPedidos_Total.Fields("VL_BASE_CBS").Value
            ' The selective tax value is held in a local variable and only assigned to its box
            ' after the IBS and CBS boxes are filled.
            Dim edValorImpostoSeletivo = TbPedidos_Total.Fields("VL_IMPOSTO_SELETIVO").Value
            ed_ValorIbsMunicipal.Text = TbPedidos_Total.Fields("VL_IBS_MUNICIPAL").Value
            ed_ValorIbsEstadual.Text = TbPedidos_Total.Fields("VL_IBS_ESTADUAL").Value
            ed_ValorCbs.Text = TbPedidos_Total.Fields("VL_CBS").Value
            ed_ValorImpostoSeletivo.Text = edValorImpostoSeletivo

            ed_VlTotalNF.Text = TbPedidos_Total.Fields("VL_TOTAL").Value
            ed_NrItens.Text = TbPedidos_Total.Fields("NR_ITENS").Value
            ' The pre-employment value goes only into a variable and has no box in this routine.
            Vl_Pre_Emprego = TbPedidos_Total.Fields("VL_PRE_EMPREGO").Value
            ' FCP ST is summed from the order item table and not from the header column VL_FCP_ST
            ' selected above; ISNULL makes the sum 0 when the order has no items.
            edVlFcpSt.Text = retornarValorConsulta(Of Double)(String.Format("SELECT ISNULL(SUM(TBL_PEDIDOS_ITENS.VL_FCP_ST),0) FROM DBO.TBL_PEDIDOS_ITENS WHERE (TBL_PEDIDOS_ITENS.CD_PEDIDO = {0})", lbl_Cod.Text), 0, False)
            ' The total without exchanges comes from a separate sum over SEL_PEDIDOS_ITENS,
            ' filtered by the same order code.
            Vl_TotalSemTroca.Text = Sum_Campo_Tabela("VL_TOTAL_SEM_TROCA", "SEL_PEDIDOS_ITENS", "CD_PEDIDO = " + lbl_Cod.Text)

            ' The raw database values assigned above are unformatted, so they are formatted here,
            ' and any box still non-numeric is reset to zero.
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
