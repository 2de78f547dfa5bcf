' Looks up pricing data for a material from the database: a discount percentage for a quantity
' range, a unit price picked from a price table by currency, payment form and wallet, a price
' together with its converted value, and a price table's variation percentage. Each lookup builds
' SQL text by concatenation, runs it through Abrir_RecordSet on the shared cnBanco connection with
' a client-side cursor, and reads only the first row returned. Numeric values held as strings go
' through Literal_Numerico_Sql so the SQL receives a decimal point. Branch and company filters
' come from Codigo_Filial and Codigo_Empresa. Three of the four public methods log failures
' through Trata_Erros and return a fallback value instead of throwing.
Imports System.Reflection
Imports System.Text

Partial Public Module Funcoes

    ''' <summary>
    ''' Writes the quantity-discount percentage for a material into Pr_Desconto and reports through
    ''' descontoQuantidadeItem whether a quantity range matched. Vl_Unitario is only validated.
    ''' Vl_Desconto only supplies the form name used for logging.
    ''' </summary>
    Public Sub Get_Desconto_Quantidade(ByVal Cd_Material As String, ByVal Nr_Quantidade As String, ByVal Vl_Unitario As String, ByVal Vl_Desconto As Control, ByVal Pr_Desconto As Control, _
    Optional ByRef descontoQuantidadeItem As Boolean = False)

        Try
            ' If any check fails, the method leaves both Pr_Desconto and descontoQuantidadeItem
            ' untouched, so the flag keeps whatever value the caller passed in.
            If Not IsNumeric(Cd_Material) Then
                Exit Sub
            End If
            If Not IsNumeric(Nr_Quantidade) Then
                Exit Sub
            End If
            If Not IsNumeric(Vl_Unitario) Then
                Exit Sub
            End If
            ' A quantity or unit price of zero or less leaves nothing to discount, so no query
            ' runs.
            If CDbl(Nr_Quantidade) <= 0 Then
                Exit Sub
            End If
            If CDbl(Vl_Unitario) <= 0 Then
                Exit Sub
            End If

            Dim rs1 As New ADODB.Recordset
            Dim Sql = ""
            With rs1

                .ActiveConnection = cnBanco
                ' 3 selects a client-side cursor. With it, RecordCount gives the real number of
                ' rows, which the check below depends on.
                .CursorLocation = 3

                ' The quantity is parsed and then written back with a dot so SQL reads it as a
                ' decimal. With a comma culture, "2,5" becomes 2.5 and then "2.5", which matches a
                ' row whose range runs from 1 to 5. BETWEEN includes both ends, so ranges that
                ' overlap can match several rows, and only the first one is read.
                Sql = "SELECT PR_DESCONTO FROM DBO.TBL_MATERIAIS_DESCONTO_QUANTIDADE WHERE (CD_MATERIAL = " & Cd_Material & ")" & " AND " & "(" & Replace(CStr(CDbl(Nr_Quantidade)), ",", ".") & " BETWEEN NR_QUANTIDADE AND NR_QUANTIDADE_FINAL)"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Vl_Desconto.FindForm.Name, 0, rs1, Sql)
                Sql = String.Empty
                ' When no range covers the quantity, only the flag is reset to False. Pr_Desconto
                ' keeps its previous text.
                If .RecordCount > 0 Then
                    Pr_Desconto.Text = .Fields("PR_DESCONTO").Value
                    descontoQuantidadeItem = True
                Else
                    descontoQuantidadeItem = False
                End If

                .Close()

            End With
            rs1 = Nothing

        Catch ex As Exception
            ' Errors are logged against the form that holds Vl_Desconto and are not rethrown. The
            ' flag keeps its last value.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Vl_Desconto.FindForm.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a unit price as text for a material. In the branches without a currency, it also
    ''' returns through Cod_Tabela the table that supplied the price. When no positive table price
    ''' is found, it falls back to Vl_Unitario_Cadastro.
    ''' </summary>
    Public Function Get_Tabela_Preco_Cabecalho_Lcto(ByVal Cd_Material As String, ByVal Vl_Unitario_Cadastro As String, ByRef Cod_Tabela As String, ByVal Cod_Forma_Pagamento As String, ByVal Dt_Emissao As String, _
    Optional Cd_Moeda As String = "", Optional Cd_Carteira As String = "", Optional Cd_cliente As String = "") As String
        Dim rs As New ADODB.Recordset
        Try

            If Not IsNumeric(Cd_Material) Then
                ' A non-numeric material or registered price returns the literal "0,00", not the
                ' registered price.
                Return "0,00"
            End If

            If Not IsNumeric(Vl_Unitario_Cadastro) Then
                Return "0,00"
            End If

            Dim Sql = ""
            ' The default result is set first. Every path below that finds no usable row therefore
            ' returns the registered price without having to assign it again.
            Get_Tabela_Preco_Cabecalho_Lcto = Vl_Unitario_Cadastro
            Dim Cotacao = String.Empty
            ' The client's currency replaces the Cd_Moeda argument only when both a wallet and a
            ' client are given and the client row has a non-null CD_MOEDA. Otherwise the argument
            ' stands and decides which branch runs below.
            If Trim(Cd_Carteira) <> "" AndAlso Trim(Cd_cliente) <> "" Then
                '// obtem a moeda da carteira
                Dim rsMoeda As New ADODB.Recordset
                With rsMoeda
                    .ActiveConnection = cnBanco
                    .CursorLocation = 3

                    Sql = "SELECT CD_MOEDA FROM dbo.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Literal_Numerico_Sql(Cd_cliente)
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rsMoeda, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 AndAlso Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        Cd_Moeda = .Fields("CD_MOEDA").Value
                    End If
                    .Close()
                End With
            End If


            With rs
                .ActiveConnection = cnBanco
                .CursorLocation = 3
                '// pesquisa na moeda
                If Not IsNumeric(Cd_Moeda) Then
                    '// pesquisa na forma de pagamento
                    If IsNumeric(Cod_Forma_Pagamento) Then
                        ' With no currency and a numeric payment form, four levels are tried in
                        ' this order: payment form plus wallet, payment form with no wallet,
                        ' wallet with no payment form, then neither. The recordset is reused by
                        ' every level, so it is closed first whenever State is 1 (open).
                        If .State = 1 Then
                            .Close()
                        End If
                        ' Literal_Numerico_Sql throws on a non-numeric value. So a non-numeric
                        ' table code ends in the Catch, which returns the registered price. A
                        ' level that needs a wallet matches nothing when no wallet is given.
                        Sql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO " & _
                              "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                              "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & Cd_Material & ") AND " & _
                              "(CD_FORMA_PAGAMENTO = " & Literal_Numerico_Sql(Cod_Forma_Pagamento) & ") AND " & If(IsNumeric(Cd_Carteira), "(CD_CARTEIRA  = " & Literal_Numerico_Sql(Cd_Carteira) & ")", "(1 = 0)")
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                        Sql = String.Empty
                        ' Any row found ends the cascade, even one whose price is zero or less.
                        ' For example, a level-one row with VL_UNITARIO 0 means levels two to four
                        ' are never queried, and the registered price is returned.
                        If .RecordCount > 0 Then
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                ' The row's price becomes the result, and its table code
                                ' overwrites the caller's Cod_Tabela. If the row carries a
                                ' currency, the result and the issue date are then passed to
                                ' Get_Cotacao_Moeda_Tabela_Preco.
                                Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                End If
                            End If
                        Else
                            If .State = 1 Then
                                .Close()
                            End If
                            ' Level two: the same payment form, limited to rows that have no
                            ' wallet.
                            Sql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO " & _
                                  "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                  "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ")  AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & Cd_Material & ") AND " & _
                                  "(CD_FORMA_PAGAMENTO = " & Literal_Numerico_Sql(Cod_Forma_Pagamento) & ") AND (CD_CARTEIRA IS NULL) "
                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                            Sql = String.Empty
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                    Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                        Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                    End If
                                End If
                            Else
                                If .State = 1 Then
                                    .Close()
                                End If
                                ' Level three: rows without a payment form, for the given wallet.
                                Sql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO " & _
                                     "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                     "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ")  AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & Cd_Material & ") AND " & _
                                     "(CD_FORMA_PAGAMENTO IS NULL ) AND " & If(IsNumeric(Cd_Carteira), "(CD_CARTEIRA = " & Literal_Numerico_Sql(Cd_Carteira) & ") ", "(1 = 0) ")
                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                        Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                        Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                        If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                            Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                        End If
                                    End If
                                Else
                                    If .State = 1 Then
                                        .Close()
                                    End If
                                    ' Level four: generic rows with neither a payment form nor a
                                    ' wallet, the last table lookup before the registered price.
                                    Sql = "SELECT CD_MOEDA, CD_TABELA_PRECO, VL_UNITARIO " & _
                                          "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                          "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ")  AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & Cd_Material & ") " & _
                                          " AND (CD_CARTEIRA IS NULL) AND (CD_FORMA_PAGAMENTO IS NULL)"
                                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                                    Sql = String.Empty
                                    If .RecordCount > 0 Then
                                        If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                            Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                            Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                            If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                                Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                            End If
                                        End If
                                    Else
                                        Get_Tabela_Preco_Cabecalho_Lcto = Vl_Unitario_Cadastro
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Without a numeric payment form, one query runs with no payment-form or
                        ' wallet filter. The first row of any combination for the material is
                        ' used, and no currency conversion is applied on this path.
                        If .State = 1 Then
                            .Close()
                        End If
                        '// nao esta associado a forma de pagamento
                        Sql = "SELECT CD_TABELA_PRECO, VL_UNITARIO " & _
                              "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                              "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & Cd_Material & ")"
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                        Sql = String.Empty
                        If .RecordCount > 0 Then
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                            End If
                        Else
                            '// nao houve registro para o material com ou sem forma de pagamento utiliza conforme sugerido de cadastro
                            Get_Tabela_Preco_Cabecalho_Lcto = Vl_Unitario_Cadastro
                        End If
                    End If
                Else
                    ' With a currency, the same four levels are tried, restricted to that
                    ' currency. A level that needs a payment form or a wallet matches nothing
                    ' when that value is not numeric. This branch never updates Cod_Tabela.
                    If .State = 1 Then
                        .Close()
                    End If
                    '// tenta achar  com uma moeda definido no cabeçalho do lancamento
                    Sql = "SELECT CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_UNITARIO " & _
                          "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                          "WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                          " AND (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_MATERIAL = " & Cd_Material & ") AND (CD_MOEDA = " & Cd_Moeda & ") " & _
                          " AND " & If(IsNumeric(Cod_Forma_Pagamento) AndAlso IsNumeric(Cd_Carteira), "(CD_FORMA_PAGAMENTO = " & Literal_Numerico_Sql(Cod_Forma_Pagamento) & ") AND (CD_CARTEIRA = " & Literal_Numerico_Sql(Cd_Carteira) & ")", "(1 = 0)")
                    ' Level one of the currency branch needs both a payment form and a wallet.
                    ' Cd_Moeda goes into the SQL as typed because it has already passed IsNumeric.
                    ' Each price found in this branch goes to Get_Cotacao_Moeda_Tabela_Preco with
                    ' Cd_Moeda, not with a currency read from the row.
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                    Sql = String.Empty
                    ' As in the other branch, a found row with a non-positive price stops the
                    ' search and keeps the registered price.
                    If .RecordCount > 0 Then
                        If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                            Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                            Get_Cotacao_Moeda_Tabela_Preco(Cd_Moeda, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                        End If
                    Else
                        If .State = 1 Then
                            .Close()
                        End If

                        ' Level two: the payment form, limited to rows with no wallet.
                        Sql = "SELECT CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_UNITARIO " & _
                              "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                              "WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                              " AND (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_MATERIAL = " & Cd_Material & ") AND (CD_MOEDA = " & Cd_Moeda & ") " & _
                              " AND " & If(IsNumeric(Cod_Forma_Pagamento), "(CD_FORMA_PAGAMENTO = " & Literal_Numerico_Sql(Cod_Forma_Pagamento) & ")", "(1 = 0)") & " AND (CD_CARTEIRA IS NULL)"
                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                        Sql = String.Empty
                        If .RecordCount > 0 Then
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                Get_Cotacao_Moeda_Tabela_Preco(Cd_Moeda, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                            End If
                        Else
                            If .State = 1 Then
                                .Close()
                            End If
                            ' Level three: the wallet, limited to rows with no payment form.
                            Sql = "SELECT CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_UNITARIO " & _
                                  "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                  "WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                  " AND (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_MATERIAL = " & Cd_Material & ") AND (CD_MOEDA = " & Cd_Moeda & ") " & _
                                  " AND " & If(IsNumeric(Cd_Carteira), "(CD_CARTEIRA = " & Literal_Numerico_Sql(Cd_Carteira) & ")", "(1 = 0)") & " AND (CD_FORMA_PAGAMENTO IS NULL)"
                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                            Sql = String.Empty
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                    Get_Cotacao_Moeda_Tabela_Preco(Cd_Moeda, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                End If
                            Else
                                If .State = 1 Then
                                    .Close()
                                End If
                                ' Level four: rows with neither wallet nor payment form. If
                                ' nothing matches, there is no else, and the default set at the
                                ' start is returned.
                                Sql = "SELECT CD_FORMA_PAGAMENTO, CD_CARTEIRA, VL_UNITARIO " & _
                                    "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                    "WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                    " AND (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_MATERIAL = " & Cd_Material & ") AND (CD_MOEDA = " & Cd_Moeda & ")" & _
                                    " AND (CD_CARTEIRA IS NULL) AND (CD_FORMA_PAGAMENTO IS NULL)"

                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                        Get_Tabela_Preco_Cabecalho_Lcto = .Fields("VL_UNITARIO").Value
                                        Get_Cotacao_Moeda_Tabela_Preco(Cd_Moeda, Dt_Emissao, Get_Tabela_Preco_Cabecalho_Lcto)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Closes the recordset from the last query of whichever branch ran, since each
                ' path ends with an Abrir_RecordSet call.
                .Close()
            End With
            rs = Nothing

        Catch ex As Exception
            ' On any error, such as a non-numeric table code reaching Literal_Numerico_Sql, the
            ' recordset is closed, the error is logged and the registered price is returned. The
            ' caller cannot tell this apart from a lookup that found no table price.
            Fechar_Recordset(rs)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Vl_Unitario_Cadastro
        End Try
    End Function

    ''' <summary>
    ''' Returns a List(Of Decimal) typed as Object, with zero, one or two entries. It reads only the
    ''' first row, preferring rows with a payment form and then with a wallet, and has no error
    ''' handling, so exceptions reach the caller. It filters by branch but not by company.
    ''' </summary>
    Public Function retornaCotacaoTabelaPreco(cdTabela As Integer, cdMaterial As Integer, cdFormaPagamento As Integer, cdCarteira As String, cdMoeda As Integer)
        Dim sql As New StringBuilder()
        Dim lista As New List(Of Decimal)
        sql.Append("SELECT ISNULL(CD_MOEDA, 0) AS CD_MOEDA, VL_UNITARIO FROM TBL_TABELA_PRECOS_ITENS ")
        sql.Append("INNER JOIN TBL_TABELA_PRECOS ON TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_TABELA_PRECOS_ITENS.CD_TABELA_PRECO ")
        sql.Append($"WHERE TBL_TABELA_PRECOS.CD_TABELA_PRECO = {cdTabela} AND TBL_TABELA_PRECOS_ITENS.CD_MATERIAL = {cdMaterial} ")
        sql.Append($"AND TBL_TABELA_PRECOS.CD_FILIAL = {Codigo_Filial} ")
        ' Payment form, wallet and currency are filtered the same way. A positive id accepts rows
        ' with that id or with none (null or 0), while a zero id accepts only null. For example,
        ' cdFormaPagamento 3 matches rows holding 3, 0 or null, but cdFormaPagamento 0 skips a row
        ' that stores 0.
        If cdFormaPagamento > 0 Then
            sql.Append($"AND (TBL_TABELA_PRECOS_ITENS.CD_FORMA_PAGAMENTO = {cdFormaPagamento} OR ISNULL(TBL_TABELA_PRECOS_ITENS.CD_FORMA_PAGAMENTO, 0) = 0) ")
        Else
            sql.Append("AND TBL_TABELA_PRECOS_ITENS.CD_FORMA_PAGAMENTO IS NULL ")
        End If
        ' cdCarteira is a String here. It is compared with zero as a number and then normalized by
        ' Literal_Numerico_Sql before being inserted.
        If cdCarteira > 0 Then
            sql.Append($"AND (TBL_TABELA_PRECOS_ITENS.CD_CARTEIRA = {Literal_Numerico_Sql(cdCarteira)} OR ISNULL(TBL_TABELA_PRECOS_ITENS.CD_CARTEIRA, 0) = 0) ")
        Else
            sql.Append("AND TBL_TABELA_PRECOS_ITENS.CD_CARTEIRA IS NULL ")
        End If
        If cdMoeda > 0 Then
            sql.Append($"AND (TBL_TABELA_PRECOS_ITENS.CD_MOEDA = {cdMoeda} OR ISNULL(TBL_TABELA_PRECOS_ITENS.CD_MOEDA, 0) = 0) ")
        Else
            sql.Append("AND TBL_TABELA_PRECOS_ITENS.CD_MOEDA IS NULL ")
        End If
        ' Rows with a specific payment form sort first, then rows with a specific wallet. Currency
        ' plays no part in the order, so rows that differ only in currency come back in no fixed
        ' order, and the one read may be the generic-currency row.
        sql.Append("ORDER BY CASE WHEN ISNULL(TBL_TABELA_PRECOS_ITENS.CD_FORMA_PAGAMENTO, 0) = 0 THEN 1 ELSE 0 END, CASE WHEN ISNULL(TBL_TABELA_PRECOS_ITENS.CD_CARTEIRA, 0) = 0 THEN 1 ELSE 0 END ")

        Dim rs1 As New ADODB.Recordset
        With rs1

            .ActiveConnection = cnBanco
            .CursorLocation = 3

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs1, sql.ToString())
            If .RecordCount > 0 Then
                ' The two entries are added independently. A price of 10 with a latest quotation
                ' of 5.2 gives {10, 52}. A zero price with a quotation gives the single entry 0,
                ' so position alone does not say which value a one-entry list holds.
                If .Fields("VL_UNITARIO").Value > 0 Then
                    lista.Add(.Fields("VL_UNITARIO").Value)
                End If
                If .Fields("CD_MOEDA").Value > 0 Then
                    ' Takes the newest positive quotation for the row's currency, ordered by
                    ' DT_COTACAO descending.
                    Dim vlCotacao As Decimal = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {.Fields("CD_MOEDA").Value} ORDER BY DT_COTACAO DESC ", 0D, False)
                    If vlCotacao > 0 Then
                        lista.Add(vlCotacao * .Fields("VL_UNITARIO").Value)
                    End If
                End If
            End If

            .Close()

        End With
        rs1 = Nothing

        Return lista
    End Function

    ''' <summary>
    ''' Returns the table's PR_VARIACAO as text. It returns "0" when the table is not found for this
    ''' branch and company, when the value is zero, or when an error occurs. Cod_Tabela is passed
    ''' ByRef but never changed.
    ''' </summary>
    Public Function Get_Variacao_Tabela_Preco(ByRef Cod_Tabela As String) As String
        Try
            Dim rs As New ADODB.Recordset
            Dim Sql = ""
            Dim Variacao As String = ""

            Sql = String.Empty

            With rs
                .ActiveConnection = cnBanco
                .CursorLocation = 3
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT PR_VARIACAO FROM DBO.SEL_TABELA_PRECOS " & _
                    "WHERE (CD_TABELA_PRECO = " & Literal_Numerico_Sql(Cod_Tabela) & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' A null PR_VARIACAO makes CDbl throw. Control then reaches the Catch, which
                    ' logs the error and returns "0".
                    If CDbl(.Fields("PR_VARIACAO").Value) <> 0 Then
                        Variacao = .Fields("PR_VARIACAO").Value
                    Else
                        Variacao = 0
                    End If
                Else
                    Variacao = 0
                End If
                .Close()
            End With
            rs = Nothing

            Return Variacao

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' The integer 0 is converted to the String return type, so the caller receives "0",
            ' the same as for a missing table.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Parses the value with CDbl under the current culture, writes it back with CStr, then turns
    ''' commas into dots so SQL reads a decimal point. With a comma culture, "12,5" becomes 12.5 and
    ''' is returned as "12.5".
    ''' </summary>
    Private Function Literal_Numerico_Sql(ByVal Valor As String) As String
        Return Replace(CStr(CDbl(Valor)), ",", ".")
    End Function

End Module
