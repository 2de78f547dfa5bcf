' Looks up prices, costs, a federal activity code and monthly sold quantities in the database and
' returns each as a string, falling back to "0" (or "" for the activity code) on bad input,
' missing rows or any exception. Every function follows the same sequence: check input, set a
' client-side ADODB recordset on the shared CnBanco connection, show a status message, build a SQL
' string, open it through Abrir_RecordSet, read one field and close. Exceptions are passed to
' Trata_Erros with the method name before the fallback is returned. Busca_Valor_Ultima_Compra
' reuses one recordset for two queries in a row, so it must close the first before opening the
' second.
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Module Funcoes
    ''' <summary>
    ''' Picks which stored value counts as the unit price from the NR_VALOR_UNITARIO setting of the
    ''' document type. Settings 0 to 2 read per-branch columns from SEL_MATERIAIS_ESTOQUE, 3 to 5
    ''' read product-wide columns from TBL_MATERIAIS, and 6 reads the latest kardex cost. For
    ''' example, setting 3 returns VL_CUSTO_REPOSICAO and ignores Cod_Filial.
    ''' </summary>
    Function Get_Valor_Unitario_Tipo_Documento(ByVal Cod_Tipo_Documento As Long, ByVal Cod_Produto As String, ByVal Cod_Filial As Long, Optional ByVal tela As String = "") As String

        Try

            ' Product codes are placed unquoted into every query below, so a non-numeric code
            ' returns "0" before any SQL is built.
            If Not IsNumeric(Cod_Produto) Then
                Get_Valor_Unitario_Tipo_Documento = CStr(0)
                Exit Function
            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String = ""
                Dim Valor_Retorno As String = CStr(0)

                Dim Identificador_Valor_Unitario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "NR_VALOR_UNITARIO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Cod_Tipo_Documento, "", "")

                ' Any non-numeric setting is treated as 0, so the sale-price branch is used.
                If Not IsNumeric(Identificador_Valor_Unitario) Then
                    Identificador_Valor_Unitario = CStr(0)
                End If

                With Rst

                    .ActiveConnection = CnBanco

                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio."

                    ' Lets the form repaint the status text before the query blocks. Pending UI
                    ' events are also processed here, so other handlers may run first.
                    Application.DoEvents()

                    ' The comparison is textual, so a numeric setting written differently from
                    ' these exact strings (for instance "3.0") falls to Case Else.
                    Select Case Identificador_Valor_Unitario

                        Case CStr(0)

                            Campo_Tabela = "SELECT VL_VENDA           AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"

                            ' Only this screen tries the branch price table first. A positive
                            ' value returns at once, without running the recordset query. Company,
                            ' branch or product codes above the Int32 range make CInt overflow,
                            ' and the Catch then returns "0". A zero or negative price falls
                            ' through to the VL_VENDA query.
                            If tela = "frm_Outras_Notas_Itens" Then

                                Dim vl_unitario As Decimal = _materialRepositorio.RetornaValorUnitarioTabelaPrecoFilial(CInt(Variaveis.Codigo_Empresa), CInt(Cod_Filial), CInt(Cod_Produto))

                                If vl_unitario > CDec(0) Then
                                    Return vl_unitario.ToString
                                End If

                            End If

                        Case CStr(1)

                            Campo_Tabela = "SELECT VL_CUSTO_MEDIO     AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"

                        Case CStr(2)

                            Campo_Tabela = "SELECT VL_ULTIMA_COMPRA   AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"

                        Case CStr(3)

                            Campo_Tabela = "SELECT VL_CUSTO_REPOSICAO AS VL_VENDA FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Produto & ")"

                        Case CStr(4)

                            Campo_Tabela = "SELECT VL_CUSTO_GERENCIAL AS VL_VENDA FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Produto & ")"

                        Case CStr(5)

                            Campo_Tabela = "SELECT VL_CUSTO_FINAL     AS VL_VENDA FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Produto & ")"

                        Case CStr(6)

                            ' Takes the kardex row with the highest CD_CONTADOR for the company,
                            ' branch and product, so the most recent entry wins.
                            Campo_Tabela = "SELECT TOP 1 VL_CUSTO_FINAL_MEDIO AS VL_VENDA FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ") AND (CD_MATERIAL = " & Cod_Produto & ") ORDER BY CD_CONTADOR DESC "

                        ' Unknown settings such as 7 return "0" without opening the recordset.
                        Case Else

                            Get_Valor_Unitario_Tipo_Documento = CStr(0)

                            Exit Function

                    End Select

                    ' Every branch aliases its column as VL_VENDA, so one field name is read
                    ' whatever setting was chosen.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    ' With no row, Valor_Retorno keeps its initial "0".
                    If .RecordCount > 0 Then

                        ' Negative values are returned as "0". A null value is also returned as
                        ' "0".
                        If Not IsDBNull(.Fields("VL_VENDA").Value) AndAlso CDbl(.Fields("VL_VENDA").Value) > 0 Then

                            Valor_Retorno = CStr(.Fields("VL_VENDA").Value)

                        Else

                            Valor_Retorno = CStr(0)

                        End If

                    End If

                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                ' CStr formats with the current culture, so a price of 12.5 can come back as
                ' "12,5" on a comma-decimal system. Callers must parse it the same way.
                Get_Valor_Unitario_Tipo_Documento = Valor_Retorno

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            ' Any failure, including overflow or a failed query, yields "0" after the error has
            ' been reported.
            Return CStr(0)

        End Try

    End Function
    ''' <summary>
    ''' Returns the average cost of a product in a branch from TBL_MATERIAIS_ESTOQUE, or "0" when
    ''' the code is non-numeric, the row is missing or the cost is not positive.
    ''' </summary>
    Function Busca_CustoMedio(ByVal Cod_Produto As String, ByVal Cod_Filial As Long) As String

        Try

            If Not IsNumeric(Cod_Produto) Then
                Return CStr(0)
            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String
                Dim Valor_Resultado As String = CStr(0)

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio."

                    Application.DoEvents()

                    Campo_Tabela = "SELECT VL_CUSTO_MEDIO FROM DBO.TBL_MATERIAIS_ESTOQUE WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    If .RecordCount > 0 Then

                        ' There is no null check here, so a null cost raises in CDbl. The Catch
                        ' then reports the error and returns "0".
                        If CDbl(.Fields("VL_CUSTO_MEDIO").Value) > 0 Then

                            Valor_Resultado = CStr(.Fields("VL_CUSTO_MEDIO").Value)

                        Else

                            Valor_Resultado = CStr(0)

                        End If

                    End If

                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                Return Valor_Resultado

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Return CStr(0)

        End Try

    End Function
    ''' <summary>
    ''' Returns the product-wide sale price from TBL_MATERIAIS, with no branch filter. The result is
    ''' "0" when no row is found or the price is not positive. A null price is handled through the
    ''' Catch.
    ''' </summary>
    Function Busca_Valor_Venda_Cad_Produto(ByVal Cod_Produto As Long) As String

        Try

            If Not IsNumeric(Cod_Produto) Then
                Return CStr(0)
            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String
                Dim Valor_Resultado As String = CStr(0)

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio."

                    Application.DoEvents()

                    Campo_Tabela = "SELECT VL_VENDA FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Produto

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    If .RecordCount > 0 Then

                        If CDbl(.Fields("VL_VENDA").Value) > 0 Then

                            Valor_Resultado = CStr(.Fields("VL_VENDA").Value)

                        Else

                            Valor_Resultado = CStr(0)

                        End If

                    End If

                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                Return Valor_Resultado

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Return CStr(0)

        End Try

    End Function
    ''' <summary>
    ''' Finds the unit price of the product on its most recent purchase entry at the branch, in two
    ''' queries. The first query finds the latest emission date with the product at the branch, then
    ''' the highest CD_ENTRADA on that date. If entries 101 and 105 share that date, 105 is used.
    ''' The second query then reads that entry's item price.
    ''' </summary>
    Function Busca_Valor_Ultima_Compra(ByVal Cod_Produto As String, ByVal Cod_Filial As Long) As String

        Try

            If Not IsNumeric(Cod_Produto) Then
                Return CStr(0)
            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String
                Dim Valor_Resultado As String = CStr(0)

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor da Última Compra."

                    Application.DoEvents()

                    ' The subquery groups by branch and product and keeps only the matching pair,
                    ' so it yields the single latest DT_EMISSAO for this product and branch.
                    Campo_Tabela = "SELECT MAX(TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA)  AS CD_ENTRADA FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN  TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS  ON  dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA  AND dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = " & Cod_Produto & " AND dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL = " & Cod_Filial & " AND DT_EMISSAO = (SELECT MAX(dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_EMISSAO) FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON  dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA GROUP BY dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL HAVING (dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL = " & Cod_Filial & ") AND (dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = " & Cod_Produto & "))"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    If .RecordCount > 0 Then

                        ' MAX over no matching entries still returns one row holding NULL, so
                        ' checking RecordCount alone is not enough. A null leaves the result at
                        ' "0".
                        If Not IsDBNull(.Fields("CD_ENTRADA").Value) Then

                            Dim Num_Pedido As Long

                            Num_Pedido = CLng(.Fields("CD_ENTRADA").Value)

                            ' The same recordset is reopened for the second query, so the first
                            ' one has to be closed before that.
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then

                                .Close()

                            End If

                            ' Prefers the converted unit price when it is positive and otherwise
                            ' uses the raw unit price.
                            Campo_Tabela = "SELECT CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END AS VL_ULTIMA_COMPRA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Num_Pedido & " AND CD_MATERIAL = " & Cod_Produto

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                            Campo_Tabela = String.Empty

                            If .RecordCount > 0 Then

                                ' Unlike the other lookups, this value is returned without a
                                ' positive check, so a zero price comes back as "0" through the
                                ' value itself.
                                Valor_Resultado = CStr(.Fields("VL_ULTIMA_COMPRA").Value)

                            Else

                                Valor_Resultado = CStr(0)

                            End If

                        End If

                    End If

                    ' Closes whichever query is still open: the second, or the first when it
                    ' returned no entry.
                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                Busca_Valor_Ultima_Compra = Valor_Resultado

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Return CStr(0)

        End Try

    End Function
    ''' <summary>
    ''' Maps a CNAE code to its CD_ATIVIDADE_FEDERAL. A blank or whitespace-only code, a missing row
    ''' or any error gives "".
    ''' </summary>
    Function Busca_Atividade_Federal(ByVal Cod_CNAE As String) As String

        Try

            If Trim(Cod_CNAE) = "" Then

                Busca_Atividade_Federal = ""

                Exit Function

            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String
                Dim Valor_Resultado As String = ""

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cidade pelo Código da Rais."

                    Application.DoEvents()

                    ' Embedded single quotes are doubled so the code stays inside one SQL text
                    ' literal.
                    Campo_Tabela = "SELECT CD_ATIVIDADE_FEDERAL FROM DBO.TBL_ATIVIDADE_FEDERAL WHERE NR_CNAE = " & "'" & Replace(Cod_CNAE, "'", "''") & "'"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    If .RecordCount > 0 Then

                        ' When several rows share the CNAE, the first row of the result is used.
                        Valor_Resultado = CStr(.Fields("CD_ATIVIDADE_FEDERAL").Value)

                    End If

                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                Return Valor_Resultado

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Sums the quantity of a product invoiced to one customer during the month and year of
    ''' Dt_Filtro, counting only invoices with CD_STATUS = 2.
    ''' </summary>
    Function Busca_Total_Venda_Mes(ByVal Cod_Produto As String, ByVal Cod_Entidade As Long, Dt_Filtro As String) As String

        Try

            If Not IsNumeric(Cod_Produto) Then
                Return CStr(0)
            Else

                Dim Rst As New ADODB.Recordset
                Dim Campo_Tabela As String = ""
                Dim Valor_Resultado As String = CStr(0)

                With Rst

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Total de Vendas no Mês."

                    Application.DoEvents()

                    ' Dt_Filtro is parsed by CDate with the current culture, and an unparseable
                    ' date raises into the Catch, which returns "0". The month and year are
                    ' compared as numbers against the cast text, so a filter date in March matches
                    ' emission month 3.
                    Campo_Tabela = "SELECT SUM(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE) AS NR_QUANTIDADE FROM dbo.TBL_NOTAS_FATURAMENTO_ITENS INNER JOIN dbo.TBL_NOTAS_FATURAMENTO ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = dbo.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO WHERE (dbo.TBL_NOTAS_FATURAMENTO.CD_STATUS = 2) AND (dbo.TBL_NOTAS_FATURAMENTO.CD_CLIENTE = " & Cod_Entidade & ") AND (dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = " & Cod_Produto & ") AND (CAST(MONTH(CONVERT(DATETIME, dbo.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, 102)) AS VARCHAR(2)) = " & Month(CDate(Dt_Filtro)) & ") AND (CAST(YEAR(CONVERT(DATETIME, dbo.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, 102)) AS VARCHAR(4)) = " & Year(CDate(Dt_Filtro)) & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Campo_Tabela)

                    Campo_Tabela = String.Empty

                    If .RecordCount > 0 Then

                        ' SUM over no matching items returns one NULL row, which this check maps
                        ' to "0".
                        If Not IsDBNull(.Fields("NR_QUANTIDADE").Value) Then

                            ' The quantity is returned as summed, including zero or negative
                            ' totals, and formatted by CStr in the current culture.
                            Valor_Resultado = CStr(.Fields("NR_QUANTIDADE").Value)

                        Else

                            Valor_Resultado = CStr(0)

                        End If

                    Else

                        Valor_Resultado = CStr(0)

                    End If

                    .Close()

                End With

                'Seta as variaveis com nada para limpar a memória
                Rst = Nothing

                Return Valor_Resultado

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

            Return CStr(0)

        End Try

    End Function

End Module
