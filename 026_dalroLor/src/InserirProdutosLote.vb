' Posts how much of a material an entry consumed into TBL_ORDEM_PRODUCAO_CONSUMO, splitting the
' requested quantity across stock lots that still have a balance for the current company and
' branch. The constructor reads a setting that picks whether lots are ordered by entry date or by
' expiry date. That column name is kept in tipoData and spliced into the lot queries, so it must
' be loaded before any of them run. InserirProdutos and the public AtualizarProduto check the
' material's stock against what the entry already posted and ask the user when it falls short.
' They then walk the lots in order, writing rows through GravarProduto or the private
' AtualizarProduto and changing the fields of the one Produto given to the constructor.
Imports Mivorio.Empresarial.DBO
Imports nMivorio.Tools

Public Class InserirProdutosLote

    ''' <summary>
    ''' Holds 'DT_ENTRADA' or 'DT_VENCIMENTO' once BuscarTipoData runs; it is used as a column name
    ''' for lot ordering and for the stock-total filter, and is empty until then.
    ''' </summary>
    Private tipoData As String = ""
    Private repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
    Private codigoProduto As Int32

    Sub New(produto As Produto)
        ' Runs against the repositorio made by the field initializer, because VB runs field
        ' initializers before the constructor body.
        BuscarTipoData()
        ' Keeps a reference, and Produto is a class, so the caller's object sees every quantity,
        ' lot and item change made below.
        dadosProduto = produto
        repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase
    End Sub

    ''' <summary>
    ''' A setting of 1 in NR_BUSCAR_LOTE_AUTOMATICAMENTE selects DT_ENTRADA and any other value
    ''' selects DT_VENCIMENTO, read for the company and branch in Variaveis.
    ''' </summary>
    Private Function BuscarTipoData()
        tipoData = repositorio.BuscarPorQuery(Of String)($"SELECT CASE WHEN NR_BUSCAR_LOTE_AUTOMATICAMENTE = 1 THEN 'DT_ENTRADA' ELSE 'DT_VENCIMENTO' END FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")
    End Function

    ''' <summary>
    ''' Returns the material's lots whose summed entries minus summed exits are above zero, earliest
    ''' first by the tipoData column; the DT_ENTRADA IS NOT NULL test drops kardex rows with no
    ''' matching lot, so the outer join behaves as an inner one.
    ''' </summary>
    Public Function BuscarLotesDisponiveis(codigoProduto As Int32) As List(Of Int32)
        Dim query As New Text.StringBuilder(641)
        query.AppendLine($"			SELECT  TBL_LOTES.CD_LOTE")
        query.AppendLine($"            FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
        query.AppendLine($"			LEFT OUTER JOIN TBL_LOTES ON TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_LOTE = TBL_LOTES.CD_LOTE")
        query.AppendLine($"           WHERE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {codigoProduto} AND")
        query.AppendLine($"            TBL_LOTES.DT_ENTRADA IS NOT NULL")
        query.AppendLine($"           AND TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_EMPRESA = {Variaveis.Codigo_Empresa} ")
        query.AppendLine($"		AND TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_FILIAL = {Variaveis.Codigo_Filial}         ")
        ' The tipoData column must be grouped because the ORDER BY below sorts on it.
        query.AppendLine($"           GROUP BY TBL_LOTES.CD_LOTE, TBL_LOTES.DS_LOTE, TBL_LOTES.{tipoData}")
        query.AppendLine($"            HAVING SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_ENTRADA) - SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_SAIDA) > 0")
        query.AppendLine($"           ORDER BY TBL_LOTES.{tipoData} ASC")

        Return repositorio.BuscarTodosPorQuery(Of Int32)(query.ToString())
    End Function


    ''' <summary>
    ''' Balance of one lot, for example entries of 10 and 5 and an exit of 3 give 12; ISNULL turns a
    ''' lot with no kardex rows into 0.
    ''' </summary>
    Public Function BuscarQuantidadeLote(codigoProduto As Int32, codigoLote As Int32) As Decimal

        Dim query As New Text.StringBuilder(264)
        query.AppendLine("SELECT ISNULL(SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_ENTRADA) - SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_SAIDA), 0) AS QUANTIDADE")
        query.AppendLine("			FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
        query.AppendLine($"		WHERE CD_MATERIAL = {codigoProduto} AND CD_LOTE = {codigoLote} AND CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

        Return repositorio.BuscarPorQuery(Of Decimal)(query.ToString())

    End Function

    ''' <summary>
    ''' Sums every lot whose tipoData column is set, including lots at zero or below, so it can
    ''' differ from the total of the lots BuscarLotesDisponiveis returns.
    ''' </summary>
    Private Function BuscarQuantidadeProduto(codigoProduto As Int32) As Decimal

        Dim query As New Text.StringBuilder(434)
        query.AppendLine("SELECT ISNULL(SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_ENTRADA) - SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_SAIDA), 0) AS SOMA")
        query.AppendLine("       FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES")
        query.AppendLine("       LEFT OUTER JOIN TBL_LOTES ON TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_LOTE = TBL_LOTES.CD_LOTE")
        query.AppendLine($"      WHERE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {codigoProduto} AND ")
        query.AppendLine($"	    TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_EMPRESA = {Variaveis.Codigo_Empresa} AND TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_FILIAL = {Variaveis.Codigo_Filial} AND ")
        query.AppendLine($"		TBL_LOTES.{tipoData} IS NOT NULL")

        Return repositorio.BuscarPorQuery(Of Decimal)(query.ToString())

    End Function

    ''' <summary>
    ''' Everything this entry already consumed of the material, over all lots and rows.
    ''' </summary>
    Private Function BuscarQuantidadeLancada(codigoLancamento As Int32, codigoMaterial As Int32) As Decimal

        Return repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(NR_QUANTIDADE_APONTADA), 0) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {codigoLancamento} AND CD_MATERIAL = {codigoMaterial}")

    End Function

    ''' <summary>
    ''' Same total limited to one lot, used to take off what the entry already drew from that lot.
    ''' </summary>
    Public Function BuscarQuantidadeLancadaPorLote(codigoLancamento As Int32, codigoProduto As Int32, codigoLote As Int32) As Decimal

        Return repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(NR_QUANTIDADE_APONTADA), 0) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {codigoLancamento} AND CD_MATERIAL = {codigoProduto} AND CD_LOTE = {codigoLote}")

    End Function

    Private Function BuscarQuantidadeLancadaPorItem(codigoid As Int32) As Decimal

        Return repositorio.BuscarPorQuery(Of Decimal)($"SELECT ISNULL(SUM(NR_QUANTIDADE_APONTADA), 0) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ID = {codigoid}")

    End Function

    ''' <summary>
    ''' Callers add 1, so the first row under an entry and produced item gets 1; it is queried again
    ''' before each insert so consecutive rows get consecutive numbers.
    ''' </summary>
    Private Function BuscarMaxItem(codigoLancamento As Int32, codigoItemProduzido As Int32) As Int32

        Return repositorio.BuscarPorQuery(Of Int32)($"SELECT ISNULL(MAX(CD_ITEM), 0) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {codigoLancamento} AND CD_ITEM_PRODUZIDO = {codigoItemProduzido}")

    End Function

    Private dadosProduto As New Produto

    Public Function InserirProdutos()

        Dim QuantidadeLancada As Decimal = BuscarQuantidadeLancada(dadosProduto.CodigoLancamento, dadosProduto.CodigoMaterial)
        Dim QuantidadeProduto As Decimal = BuscarQuantidadeProduto(dadosProduto.CodigoMaterial)

        ' OrElse short-circuits, so the prompt only appears when stock is below requested plus
        ' already posted; No is the default button, and on No the function ends without a Return
        ' and yields Nothing.
        If QuantidadeProduto >= dadosProduto.NumeroQuantidade + QuantidadeLancada OrElse
            MsgBox($"Quantidade informada {Format(CDbl(dadosProduto.NumeroQuantidade), "0.00")} é superior a soma dos lotes {Format(CDbl(QuantidadeProduto - QuantidadeLancada), "0.00")}, deseja finalizar com {Format(CDbl(QuantidadeProduto - QuantidadeLancada), "0.00")}?",
                   MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then

            Dim listaLotesDisponiveis As List(Of Int32) = BuscarLotesDisponiveis(dadosProduto.CodigoMaterial)

            If listaLotesDisponiveis.Count > 0 Then

                For I As Int32 = 0 To listaLotesDisponiveis.Count - 1

                    Dim QuantidadeLoteAtual As Decimal = BuscarQuantidadeLote(dadosProduto.CodigoMaterial, listaLotesDisponiveis(I))
                    Dim QuantidadeLoteLancada As Decimal = BuscarQuantidadeLancadaPorLote(dadosProduto.CodigoLancamento, dadosProduto.CodigoMaterial, listaLotesDisponiveis(I))

                    ' This lot is used up by the entry, so its code is appended to the
                    ' comma-separated Variaveis.loteIndisponivel list, which is not cleared here.
                    If QuantidadeLoteLancada >= QuantidadeLoteAtual Then

                        Variaveis.loteIndisponivel += If(Variaveis.loteIndisponivel.Length = 0,
                                                         $"{listaLotesDisponiveis(I)}",
                                                         $", {listaLotesDisponiveis(I)}")

                        Continue For
                    End If

                    QuantidadeLoteAtual = QuantidadeLoteAtual - QuantidadeLoteLancada


                    ' Each row gets the next item number and the lot it draws from before it is
                    ' written.
                    dadosProduto.CodigoItem = BuscarMaxItem(dadosProduto.CodigoLancamento, dadosProduto.CodigoItemProduzido) + 1
                    dadosProduto.CodigoLote = listaLotesDisponiveis(I)

                    ' Example: 10 requested, lot A has 4 free and lot B 8; A gets a row of 4
                    ' leaving 6, then B gets a row of 6, the quantity drops to 0 and the loop
                    ' stops.
                    If dadosProduto.NumeroQuantidade > QuantidadeLoteAtual Then
                        dadosProduto.QuantidadeLancar = QuantidadeLoteAtual
                        dadosProduto.NumeroQuantidade -= QuantidadeLoteAtual
                    Else
                        dadosProduto.QuantidadeLancar = dadosProduto.NumeroQuantidade
                        dadosProduto.NumeroQuantidade = 0
                        ' Written here because Exit For skips the insert at the end of the loop
                        ' body.
                        GravarProduto(dadosProduto)
                        Exit For
                    End If

                    GravarProduto(dadosProduto)

                Next

            End If

            ' What no lot could cover, or 0 when everything was placed.
            Return dadosProduto.NumeroQuantidade
        End If

    End Function

    ''' <summary>
    ''' Edits the row CodigoId; its own quantity is taken out of the posted total so it does not
    ''' count against itself, e.g. stock 20, entry posted 12 of which this row 5, request 13 gives
    ''' 13 + 7 = 20 and no prompt.
    ''' </summary>
    Public Function AtualizarProduto()

        Dim QuantidadeLancada As Decimal = BuscarQuantidadeLancada(dadosProduto.CodigoLancamento, dadosProduto.CodigoMaterial)
        Dim QuantidadeProduto As Decimal = BuscarQuantidadeProduto(dadosProduto.CodigoMaterial)
        Dim QuantidadeLancadaPorItem As Decimal = BuscarQuantidadeLancadaPorItem(dadosProduto.CodigoId)

        If QuantidadeProduto >= dadosProduto.NumeroQuantidade + (QuantidadeLancada - QuantidadeLancadaPorItem) OrElse
            MsgBox($"Quantidade informada {Format(CDbl(dadosProduto.NumeroQuantidade), "0.00")} é superior a soma dos lotes {Format(CDbl((QuantidadeProduto - QuantidadeLancada) + QuantidadeLancadaPorItem), "0.00")}, deseja finalizar com {Format(CDbl((QuantidadeProduto - QuantidadeLancada) + QuantidadeLancadaPorItem), "0.00")}?",
                   MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then


            Dim QuantidadeLote As Decimal = BuscarQuantidadeLote(dadosProduto.CodigoMaterial, dadosProduto.CodigoLote)
            ' Takes off what the entry's other rows posted on this lot: the lot's posted total less
            ' this row's own quantity, kept at 0 or more because a row moved here from another lot
            ' in this edit has none of its quantity on this lot yet.
            QuantidadeLote -= Math.Max(0, BuscarQuantidadeLancadaPorLote(dadosProduto.CodigoLancamento, dadosProduto.CodigoMaterial, dadosProduto.CodigoLote) - QuantidadeLancadaPorItem)

            ' The request exceeds this lot: the row keeps its current quantity and the rest spills
            ' to other lots, e.g. row 5, lot 6 free, request 8 leaves the row at 5 and 3 to place.
            If dadosProduto.NumeroQuantidade > QuantidadeLote Then
                dadosProduto.QuantidadeLancar = QuantidadeLancadaPorItem
                dadosProduto.NumeroQuantidade -= QuantidadeLancadaPorItem
            Else
                ' The request fits the lot but not the whole stock after the prompt was accepted,
                ' so it is cut to stock minus the entry's other rows.
                If dadosProduto.NumeroQuantidade + (QuantidadeLancada - QuantidadeLancadaPorItem) > QuantidadeProduto Then
                    Dim novaQuantidade As Decimal = QuantidadeProduto - (QuantidadeLancada - QuantidadeLancadaPorItem)

                    If novaQuantidade > QuantidadeLote Then
                        dadosProduto.QuantidadeLancar = QuantidadeLote
                        dadosProduto.NumeroQuantidade -= QuantidadeLote
                    Else
                        dadosProduto.QuantidadeLancar = novaQuantidade
                        dadosProduto.NumeroQuantidade -= novaQuantidade

                        AtualizarProduto(dadosProduto)

                        ' A single-row edit ends here without a Return value and without visiting
                        ' other lots.
                        Exit Function
                    End If
                Else
                    dadosProduto.QuantidadeLancar = dadosProduto.NumeroQuantidade
                    dadosProduto.NumeroQuantidade = 0

                    AtualizarProduto(dadosProduto)

                    Exit Function
                End If
            End If

            ' The update must come before the lot walk so BuscarQuantidadeLancadaPorLote already
            ' counts this row's new quantity and the same stock is not handed out twice.
            AtualizarProduto(dadosProduto)
            ' Clearing the id sends the remainder into new rows through GravarProduto.
            dadosProduto.CodigoId = 0

            Dim listaLotesDisponiveis As List(Of Int32) = BuscarLotesDisponiveis(dadosProduto.CodigoMaterial)

            If listaLotesDisponiveis.Count > 0 Then
                ' Same lot walk as InserirProdutos, now placing only the part this row could not
                ' hold.
                For I As Int32 = 0 To listaLotesDisponiveis.Count - 1
                    QuantidadeLote = BuscarQuantidadeLote(dadosProduto.CodigoMaterial, listaLotesDisponiveis(I))
                    Dim QuantidadeLoteLancada As Decimal = BuscarQuantidadeLancadaPorLote(dadosProduto.CodigoLancamento, dadosProduto.CodigoMaterial, listaLotesDisponiveis(I))

                    If QuantidadeLoteLancada >= QuantidadeLote Then
                        Variaveis.loteIndisponivel += If(Variaveis.loteIndisponivel.Length = 0,
                                                         $"{listaLotesDisponiveis(I)}",
                                                         $", {listaLotesDisponiveis(I)}")
                        Continue For
                    End If

                    QuantidadeLote -= QuantidadeLoteLancada

                    dadosProduto.CodigoItem = BuscarMaxItem(dadosProduto.CodigoLancamento, dadosProduto.CodigoItemProduzido) + 1
                    dadosProduto.CodigoLote = listaLotesDisponiveis(I)

                    If dadosProduto.NumeroQuantidade > QuantidadeLote Then
                        dadosProduto.QuantidadeLancar = QuantidadeLote
                        dadosProduto.NumeroQuantidade -= QuantidadeLote
                    Else
                        dadosProduto.QuantidadeLancar = dadosProduto.NumeroQuantidade
                        dadosProduto.NumeroQuantidade = 0
                        If dadosProduto.CodigoId > 0 Then
                            AtualizarProduto(dadosProduto)
                        Else
                            GravarProduto(dadosProduto)
                        End If
                        Exit For
                    End If

                    GravarProduto(dadosProduto)

                Next
            End If

            ' Quantity left after all lots were tried.
            Return dadosProduto.NumeroQuantidade

        End If

    End Function

    ''' <summary>
    ''' Writes the Produto fields except CodigoLancamento and CodigoItem onto the CD_ID row;
    ''' decimals become text with commas replaced by dots so SQL reads a decimal point, and a
    ''' substitute item of 0 is stored as NULL.
    ''' </summary>
    Private Sub AtualizarProduto(dadosProduto As Produto)

        Dim query As New System.Text.StringBuilder
        query.AppendLine($"UPDATE TBL_ORDEM_PRODUCAO_CONSUMO SET CD_ITEM_PRODUZIDO = {dadosProduto.CodigoItemProduzido}, CD_USUARIOAT = {Variaveis.Codigo_Usuario}, CD_USUARIO = {Variaveis.Codigo_Usuario}, CD_MATERIAL = {dadosProduto.CodigoMaterial}, ")
        query.AppendLine($"DS_MATERIAL = '{TratarTexto(dadosProduto.DescricaoMaterial)}', DS_UNIDADE = '{TratarTexto(dadosProduto.Unidade)}', NR_QUANTIDADE_APONTADA = {dadosProduto.QuantidadeLancar.ToString.Replace(",", ".")}, VL_CUSTO_MEDIO = {dadosProduto.CustoMedio.ToString.Replace(",", ".")}, ")
        query.AppendLine($"VL_CUSTO_TOTAL_QUANTIDADE_APONTADA = {dadosProduto.ValorCustoTotalQuantidade.ToString.Replace(",", ".")}, CD_ITEM_SUBSTITUTO = {If(dadosProduto.CodigoItemSubstituido = 0, "NULL", dadosProduto.CodigoItemSubstituido)}, CD_LOTE = {dadosProduto.CodigoLote}, ")
        query.AppendLine($"DS_OBS = '{TratarTexto(dadosProduto.Observacao)}', DT_ATUALIZACAO = '{DateMivorio.FormatarDataUniversal(CStr(Now.Date))}' WHERE CD_ID = {dadosProduto.CodigoId}")
        repositorio.Query(query.ToString)

    End Sub

    ''' <summary>
    ''' Inserts one consumption row dated with today's date only; unlike the update,
    ''' CodigoItemSubstituido is written as is, so 0 stays 0.
    ''' </summary>
    Private Sub GravarProduto(dadosProduto As Produto)

        Dim query As New System.Text.StringBuilder
        query.AppendLine("INSERT INTO TBL_ORDEM_PRODUCAO_CONSUMO (CD_ENTRADA, CD_ITEM, CD_ITEM_PRODUZIDO, CD_USUARIOAT, CD_USUARIO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_APONTADA, ")
        query.AppendLine("VL_CUSTO_MEDIO, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, CD_ITEM_SUBSTITUTO, CD_LOTE, DS_OBS, DT_ATUALIZACAO) VALUES ")
        query.AppendLine($"({dadosProduto.CodigoLancamento}, {dadosProduto.CodigoItem}, {dadosProduto.CodigoItemProduzido}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {dadosProduto.CodigoMaterial}, '{TratarTexto(dadosProduto.DescricaoMaterial)}', ")
        query.AppendLine($"'{TratarTexto(dadosProduto.Unidade)}', {dadosProduto.QuantidadeLancar.ToString.Replace(",", ".")}, {dadosProduto.CustoMedio.ToString.Replace(",", ".")}, {dadosProduto.ValorCustoTotalQuantidade.ToString.Replace(",", ".")}, ")
        query.AppendLine($"{dadosProduto.CodigoItemSubstituido}, {dadosProduto.CodigoLote}, '{TratarTexto(dadosProduto.Observacao)}', '{DateMivorio.FormatarDataUniversal(CStr(Now.Date))}')")

        repositorio.Query(query.ToString)

    End Sub

    ''' <summary>
    ''' Doubles single quotes so the text fits inside a SQL string literal; Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Shared Function TratarTexto(texto As String) As String
        If texto Is Nothing Then Return ""
        Return texto.Replace("'", "''")
    End Function

End Class

''' <summary>
''' Carries both the request and the row being written, and the lot logic above rewrites several of
''' its fields in place.
''' </summary>
Public Class Produto
    Public CodigoLancamento As Int32
    Public CodigoMaterial As Int32
    Public DescricaoMaterial As String
    ''' <summary>
    ''' Quantity still to be placed, lowered as each row is written.
    ''' </summary>
    Public NumeroQuantidade As Decimal
    Public CodigoLote As Int32
    Public DescricaoLote As String
    Public NumeroQuantidadeOld As Decimal = 0
    Public QuantidadeLote As Decimal
    Public SomaQuantidadeItemLote As Decimal
    Public Tabela As String
    ''' <summary>
    ''' Overwritten with BuscarMaxItem plus 1 before each insert.
    ''' </summary>
    Public CodigoItem As Int32 = 0
    Public CodigoItemProduzido As Int32
    Public Unidade As String
    Public QuantidadeFT As Decimal
    Public CustoMedio As Decimal
    Public ValorCustoTotalQuantidade As Decimal
    Public CodigoItemSubstituido As Int32
    Public Observacao As String
    ''' <summary>
    ''' Quantity written into the current row.
    ''' </summary>
    Public QuantidadeLancar As Decimal
    ''' <summary>
    ''' Row id used by the update; set to 0 once that row is rewritten.
    ''' </summary>
    Public CodigoId As Int32
End Class
