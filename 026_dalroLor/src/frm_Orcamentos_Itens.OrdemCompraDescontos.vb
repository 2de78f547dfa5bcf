Partial Public Class frm_Orcamentos_Itens

    ''' <summary>
    ''' The purchase orders of the product (SEL_COMPRAS_ORDEM_COMPRA_ITENS) in the Ordem Compra tab,
    ''' its columns as the grid names them (_OC).
    ''' </summary>
    Private Sub Carrega_Grid_Ordem_Compra(ByVal Cod_Produto As String)
        Try
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            dgv_OrdemCompra.DataSource = Tabela_Recordset(Executar_Consulta(
                "SELECT CD_ORDEM_COMPRA, CD_ENTIDADE AS CD_ENTIDADE_OC, DS_ENTIDADE AS DS_ENTIDADE_OC, CD_MATERIAL AS CD_MATERIAL_OC, " &
                "DS_MATERIAL AS DS_MATERIAL_OC, NR_QUANTIDADE AS NR_QUANTIDADE_OC, DT_ENTREGA AS DT_ENTREGA_OC " &
                "FROM DBO.SEL_COMPRAS_ORDEM_COMPRA_ITENS WHERE CD_MATERIAL = ? ORDER BY DT_ENTREGA DESC", CLng(Cod_Produto)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the item's discount fields in step before they are saved: blanks become 0, and a
    ''' percentage with no value gives the value over quantity × unit price.
    ''' </summary>
    Private Sub AtualizarCamposDescontos()
        If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
        If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

        If CDbl(txt_VlDesconto.Text) = 0 AndAlso CDbl(txt_PrDesconto.Text) > 0 AndAlso IsNumeric(txt_NrQuantidade.Text) AndAlso IsNumeric(txt_VlUnitario.Text) Then
            txt_VlDesconto.Text = Math.Round(CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text) * CDbl(txt_PrDesconto.Text) / 100, 2)
        End If
    End Sub

    ''' <summary>Run after the ST calculation rewrites the unit price: the discount and the formats follow the new price.</summary>
    Private Sub VlUnitarioValidating()
        Try
            Call AtualizarCamposDescontos()
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
