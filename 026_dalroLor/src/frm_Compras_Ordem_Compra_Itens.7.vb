' Refreshes one purchase order item's tax, freight and quantity fields from the database, then
' shows the order's grand total net of item discounts. It reopens the shared TbOrdemCompra_Total
' recordset for the current order and item before reading it, and it always ends by reloading the
' item grid and reformatting the fields.
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Totais_Itens()
        Try
            ' Both identifiers are pasted straight into the SQL text, so the query is only built
            ' when each field holds a number.
            If IsNumeric(ed_Item.Text) = True And IsNumeric(ed_Ordem_Compra.Text) = True Then
                Dim VL_DESCONTO_ITEM, VL_TOTAL, SQL As String
                VL_DESCONTO_ITEM = String.Empty
                VL_TOTAL = String.Empty
                SQL = ""

                st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
                ' DoEvents lets the status label repaint before the blocking query runs.
                Application.DoEvents()

                With TbOrdemCompra_Total
                    ' The recordset is shared, so it must be closed before it is opened again with
                    ' new SQL.
                    If .State = 1 Then .Close()

                    ' Acerto Feito pois o Sistemas estava Totalizado Errada, estava Multiplicando a Base de ICMS com o Valor do Frete Arratêio, o Valor Correto Somente dever Ser Somado para Atender a SEFE/MG.

                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, CD_ITEM, Vl_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, Vl_IPI, VL_FUNRURAL, VL_TOTAL AS VL_PRODUTOS, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS" & _
                          " WHERE (CD_ORDEM_COMPRA = " & ed_Ordem_Compra.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")" & _
                          " GROUP BY CD_ITEM, Vl_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, Vl_IPI, VL_FUNRURAL, VL_TOTAL, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdemCompra_Total, SQL)

                    SQL = String.Empty

                    ' If no row matches, the total fields keep their earlier values.
                    If .RecordCount > 0 Then
                        .Requery()

                        ' The count tells how many rows share identical values in the grouped
                        ' columns, and only the first group's row is read.
                        ed_TotalQuantidade.Text = TbOrdemCompra_Total.Fields("NR_QUANTIDADE").Value
                        ed_TotalVlBase_ICMS.Text = TbOrdemCompra_Total.Fields("Vl_BASE_ICMS").Value
                        ed_TotalVlBase_ICMSSubst.Text = TbOrdemCompra_Total.Fields("VL_BASE_ICMS_SUBST").Value
                        ed_TotalVl_ICMS.Text = TbOrdemCompra_Total.Fields("VL_ICMS").Value
                        ed_TotalVl_ICMSSubst.Text = TbOrdemCompra_Total.Fields("VL_ICMS_SUBST").Value
                        ed_TotalVl_IPI.Text = TbOrdemCompra_Total.Fields("Vl_IPI").Value
                        ed_TotalVl_Funrural.Text = TbOrdemCompra_Total.Fields("VL_FUNRURAL").Value
                        ed_TotalVl_Produtos.Text = TbOrdemCompra_Total.Fields("VL_PRODUTOS").Value
                        ed_VlPIS_Frete.Text = TbOrdemCompra_Total.Fields("VL_FRETEAP_PIS").Value
                        ed_VlCofins_Frete.Text = TbOrdemCompra_Total.Fields("VL_FRETEAP_COFINS").Value
                        ed_VlICMS_Frete.Text = TbOrdemCompra_Total.Fields("VL_FRETEAP_ICMS").Value

                        st_Status.Text = "Aguarde... Buscando Total Geral."
                        Application.DoEvents()

                        VL_DESCONTO_ITEM = Sum_Campo_Tabela("VL_DESCONTO_ITEM", "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & ed_Ordem_Compra.Text)
                        VL_TOTAL = Sum_Campo_Tabela("VL_TOTAL", "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & ed_Ordem_Compra.Text)

                        ' The string sums are converted to numbers before subtracting, so a total
                        ' of 1500 and a discount of 50 show as 1,450.00 under an en-US culture.
                        ed_VlTotal_Geral.Text = Format((VL_TOTAL - VL_DESCONTO_ITEM), "Standard")
                    End If
                End With
            End If

            ' The grid and formatting are refreshed even when the identifiers are not numeric or
            ' no row was found.
            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            ' The current method's name is added to the error text.
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
