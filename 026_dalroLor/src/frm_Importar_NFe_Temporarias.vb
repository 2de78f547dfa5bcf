' Staging of one read NF-e: Gravar_Temporarias_NFe writes one header row, then one row per entry
' of Produtos_Lista, then one row per entry of Duplicata_Lista. Every row carries the current
' user's code, and the items and instalments also carry the note key, which is how the rows of one
' note are tied together. Absent text becomes an empty string, and absent or unreadable dates and
' amounts go through Data_XML and Numero_XML. Limpar_Temporarias_NFe also empties two declaration
' tables that Gravar_Temporarias_NFe does not fill.
Imports System.Globalization

''' <summary>
''' Stages one NF-e read by _Importar_NFe.Importar_NFe in the user's temporary tables
''' (TMP_NFE_IMPORTAR, TMP_NFE_IMPORTAR_ITENS, TMP_NFE_IMPORTAR_PARCELAS), which the import screens
''' list and import from.
''' </summary>
Public Module frm_Importar_NFe_Temporarias

    ''' <summary>Clears this user's staged notes, items, instalments and import declarations.</summary>
    Public Sub Limpar_Temporarias_NFe()
        For Each Tabela In {"TMP_NFE_IMPORTAR", "TMP_NFE_IMPORTAR_ITENS", "TMP_NFE_IMPORTAR_PARCELAS",
                            "TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO", "TMP_NFE_IMPORTAR_ITENS_DECLARACAO_IMPORTACAO_ADICOES"}
            ' The table name comes only from the fixed array above. The user code is passed as a
            ' parameter, so other users' staged rows are left in place.
            Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE CD_USUARIO = ?", CLng(Variaveis.Codigo_Usuario))
        Next
    End Sub

    ''' <summary>
    ''' A supplier or client code that is not numeric, including the empty default of Cod_Cliente,
    ''' is stored as NULL.
    ''' </summary>
    Public Sub Gravar_Temporarias_NFe(ByVal Leitor As _Importar_NFe.Importar_NFe, ByVal Cod_Fornecedor As String, Optional ByVal Cod_Cliente As String = "")
        Dim Nota = Leitor.NFe
        Dim Emissao = Data_XML(Nota.dEmi)
        ' The entry date falls back to the emission date only when dSaiEnt is empty. A non-empty
        ' but unreadable dSaiEnt becomes today, through Data_XML.
        Dim Entrada = If(String.IsNullOrEmpty(Nota.dSaiEnt), Emissao, Data_XML(Nota.dSaiEnt))
        ' This value is computed once and reused for the header and for every item row.
        Dim Fornecedor As Object = If(IsNumeric(Cod_Fornecedor), CObj(CLng(Cod_Fornecedor)), DBNull.Value)

        ' Carteira and payment form are fixed at 1. modFrete goes through Val, so "9" gives 9 and
        ' an empty value gives 0. The document number uses the CNPJ when present, otherwise the
        ' CPF, otherwise "".
        Executar_Consulta("INSERT INTO DBO.TMP_NFE_IMPORTAR (CD_USUARIO, CD_FORNECEDOR, CD_CLIENTE, DS_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, DT_ENTRADA, " &
                          "CD_FRETE, DS_SERIE, DS_OBS, NR_DOCUMENTO, NR_CHAVE_NFE, NR_CPFCNPJ_FORNECEDOR, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_TOTAL) " &
                          "VALUES (?, ?, ?, ?, 1, 1, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                          CLng(Variaveis.Codigo_Usuario), Fornecedor, If(IsNumeric(Cod_Cliente), CObj(CLng(Cod_Cliente)), DBNull.Value),
                          If(Nota.Emitente.xNome, ""), Emissao, Entrada, CLng(Val(Nota.modFrete)), If(Nota.serie, ""), If(Nota.infAdic, ""),
                          If(Nota.nNF, ""), If(Nota.nChave, ""), If(Nota.Emitente.CNPJ, If(Nota.Emitente.CPF, "")),
                          Numero_XML(Nota.Total.vFrete), Numero_XML(Nota.Total.vSeg), Numero_XML(Nota.Total.vOutro), Numero_XML(Nota.Total.vTotal))

        For Each Produto In Leitor.Produtos_Lista
            ' The description is cut to its first 200 characters by Mid, and nItem goes through
            ' Val. Origin is always 0.
            Executar_Consulta("INSERT INTO DBO.TMP_NFE_IMPORTAR_ITENS (CD_USUARIO, NR_CHAVE_NFE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_OBS_PRODUTO, DS_UNIDADE, DS_CFOP, CD_NCM, CD_CODBARRA_XML, " &
                              "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, CD_FORNECEDOR, CD_ORIGEM) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0)",
                              CLng(Variaveis.Codigo_Usuario), If(Nota.nChave, ""), CLng(Val(Produto.nItem)), If(Produto.cProd, ""), Mid(If(Produto.xProd, ""), 1, 200),
                              If(Produto.infAdProd, ""), If(Produto.uCom, ""), If(Produto.CFOP, ""), If(Produto.NCM, ""), If(Produto.cEAN, ""),
                              Numero_XML(Produto.qCom), Numero_XML(Produto.vUnCom), Numero_XML(Produto.vProd), Numero_XML(Produto.vDesc), Fornecedor)
        Next

        ' Instalments are numbered 1, 2, 3… in the order of Duplicata_Lista, whatever number the
        ' XML gives them.
        Dim Nr_Parcela As Long = 1
        For Each Parcela In Nota.Duplicata_Lista
            Executar_Consulta("INSERT INTO DBO.TMP_NFE_IMPORTAR_PARCELAS (NR_CHAVE_NFE, NR_PARCELA, CD_USUARIO, DT_VENCIMENTO, VL_PARCELA) VALUES (?, ?, ?, ?, ?)",
                              If(Nota.nChave, ""), Nr_Parcela, CLng(Variaveis.Codigo_Usuario), Data_XML(Parcela.dVenc), Numero_XML(Parcela.vDup))
            Nr_Parcela += 1
        Next
    End Sub

    ''' <summary>An XML date or date-time (with or without offset) as a date; today when empty.</summary>
    Private Function Data_XML(ByVal Texto As String) As Date
        Dim Data As DateTimeOffset
        ' DateTimeOffset.DateTime keeps the clock time as written and drops the offset. A
        ' date-time with an offset therefore keeps the hour shown in the XML instead of converting
        ' it to local time.
        If DateTimeOffset.TryParse(If(Texto, ""), CultureInfo.InvariantCulture, DateTimeStyles.None, Data) Then Return Data.DateTime
        Return Date.Today
    End Function

    ''' <summary>An XML decimal (point separator) as a number; 0 when empty.</summary>
    Private Function Numero_XML(ByVal Texto As String) As Decimal
        Dim Valor As Decimal
        ' NumberStyles.Any with the invariant culture takes the point as the decimal separator and
        ' accepts commas as group separators. So "1,234.50" gives 1234.50, and "12,50" gives 1250.
        If Decimal.TryParse(If(Texto, ""), NumberStyles.Any, CultureInfo.InvariantCulture, Valor) Then Return Valor
        Return 0D
    End Function

End Module
