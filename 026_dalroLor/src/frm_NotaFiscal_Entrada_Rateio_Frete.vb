''' <summary>
''' The freight of an entry note spread over its items: the header's freight to pay (VL_FRETEAP) and
''' freight of the note (VL_FRETENF) go to the items in proportion to each item's VL_TOTAL, the last
''' item taking the rounding remainder.
''' </summary>
Public Module Rateio_Frete_Entrada

    Public Sub Rateia_Valor_Frete(ByVal Cod_Entrada As Object)
        If Not IsNumeric(Cod_Entrada) Then Exit Sub

        Dim Cabecalho = Tabela_Recordset(Executar_Consulta("SELECT ISNULL(VL_FRETEAP, 0) AS VL_FRETEAP, ISNULL(VL_FRETENF, 0) AS VL_FRETENF FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?", CLng(Cod_Entrada)))
        If Cabecalho.Rows.Count = 0 Then Exit Sub
        Dim Itens = Tabela_Recordset(Executar_Consulta("SELECT CD_ITEM, ISNULL(VL_TOTAL, 0) AS VL_TOTAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ? ORDER BY CD_ITEM", CLng(Cod_Entrada)))
        If Itens.Rows.Count = 0 Then Exit Sub

        Dim Frete_AP = CDec(Cabecalho.Rows(0)("VL_FRETEAP")), Frete_NF = CDec(Cabecalho.Rows(0)("VL_FRETENF"))
        Dim Total = Itens.AsEnumerable().Sum(Function(r) CDec(r("VL_TOTAL")))
        Dim Resto_AP = Frete_AP, Resto_NF = Frete_NF

        For i = 0 To Itens.Rows.Count - 1
            Dim Parte_AP, Parte_NF As Decimal
            If i = Itens.Rows.Count - 1 Then
                Parte_AP = Resto_AP : Parte_NF = Resto_NF
            Else
                Dim Proporcao = If(Total = 0, 1D / Itens.Rows.Count, CDec(Itens.Rows(i)("VL_TOTAL")) / Total)
                Parte_AP = Math.Round(Frete_AP * Proporcao, 2) : Parte_NF = Math.Round(Frete_NF * Proporcao, 2)
            End If
            Resto_AP -= Parte_AP : Resto_NF -= Parte_NF
            Executar_Consulta("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET VL_FRETEAP = ?, VL_FRETENF = ? WHERE CD_ENTRADA = ? AND CD_ITEM = ?",
                              Parte_AP, Parte_NF, CLng(Cod_Entrada), CLng(Itens.Rows(i)("CD_ITEM")))
        Next
    End Sub

End Module
