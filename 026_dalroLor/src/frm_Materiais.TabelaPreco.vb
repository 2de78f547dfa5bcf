''' <summary>
''' The price tables follow a new sale price of the product (when the company's setting
''' X_ATUALIZAR_TABELA_PRECO_ALTERAR_VL_VENDA_PRODUTO is on): each of the product's price-table items
''' of the company keeps its proportion to the sale price, so an item at 110.00 with the price going
''' from 100.00 to 120.00 becomes 132.00; with no previous price the items take the new price.
''' </summary>
Partial Public Class frm_Materiais

    Private Sub Atualiza_Tabela_Preco(ByVal Codigo_Material As Object, ByVal Valor_Novo As Object, ByVal Valor_Anterior As Object)
        Try
            If Not IsNumeric(Codigo_Material) OrElse Not IsNumeric(Valor_Novo) OrElse CDbl(Valor_Novo) <= 0 Then Exit Sub
            Dim Novo As Double = CDbl(Valor_Novo)
            Dim Anterior As Double = If(IsNumeric(Valor_Anterior) AndAlso Not IsDBNull(Valor_Anterior), CDbl(Valor_Anterior), 0)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabelas de Preço."
            Application.DoEvents()

            Dim Itens As New List(Of Tuple(Of Long, Double))
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT CD_ID, VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_MATERIAL = ? AND CD_EMPRESA = ?",
                                                           CLng(Codigo_Material), CLng(Codigo_Empresa))
            Do While Not Rst.EOF
                Itens.Add(Tuple.Create(CLng(Rst.Fields("CD_ID").Value), If(IsDBNull(Rst.Fields("VL_UNITARIO").Value), 0.0, CDbl(Rst.Fields("VL_UNITARIO").Value))))
                Rst.MoveNext()
            Loop
            Rst.Close()

            For Each Item In Itens
                Dim Valor As Double = If(Anterior > 0 AndAlso Item.Item2 > 0, Math.Round(Item.Item2 * Novo / Anterior, 2, MidpointRounding.AwayFromZero), Novo)
                Executar_Consulta("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = ? WHERE CD_ID = ?", Valor, Item.Item1)
            Next
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
