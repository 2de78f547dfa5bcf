' Helper routines for importing lançamentos into invoices. They copy order serial numbers into
' invoice items and write the IBS/CBS tax classification of invoice items through parameterized
' ADODB commands. They also sum installment values, build the service-order query over the import
' temp table, create export information for an invoice, and recompute prorated discount, freight
' and other values on TBL_NOTAS_FATURAMENTO. Inserts go through the shared _contexto and raw SQL
' through the open CnBanco connection. Every header recalculation calls Procedures.GravarMD5 after
' its UPDATE, so the hash reflects the new values.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports nMivorio.Tools
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports PedidoItemNumeroSerie = Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos.PedidoItemNumeroSerie
Imports NotasFaturamentoItemNumeroSerie = Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal.NotaFiscalItensNumeroSerie

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every serial number registered for an order and material pair onto one invoice item.
    ''' Each row becomes a new invoice-item serial record with the given lançamento and item codes.
    ''' If the order has no serials for that material, nothing is inserted.
    ''' </summary>
    Private Sub InserirPedidosItensNumeroSerie(
            codigoLancamentoNotaFiscal As Integer,
            codigoItemNotaFiscal As Integer,
            codigoPedido As Integer,
            codigoMaterial As Integer)

        Dim IntLocCdTempResp As Integer
        IntLocCdTempResp = 0

        ' The filter is formatted from two Integers, so it is always a plain numeric comparison
        ' such as "CD_PEDIDO = 15 AND CD_MATERIAL = 302".
        Dim pedidosItensNumeroSerie = RepositorioBaseEmpresarial _
            .ObterInstancia _
            .BuscarTodosPorQueryGerador(Of PedidoItemNumeroSerie)(String.Format("CD_PEDIDO = {0} AND CD_MATERIAL = {1}", codigoPedido, codigoMaterial)) _
            .ToList()

        pedidosItensNumeroSerie.ForEach(
            Sub(item)
                ' Material, users and serial number come from the order row. Both dates are
                ' stamped with the current time instead of the order's dates.
                Dim itemNfiLoc = New NotasFaturamentoItemNumeroSerie With {
                    .CodigoLancamento = codigoLancamentoNotaFiscal,
                    .CodigoItem = codigoItemNotaFiscal,
                    .CodigoMaterial = item.CodigoMaterial,
                    .CodigoUsuario = item.CodigoUsuario,
                    .CodigoUsuarioAtualizou = item.CodigoUsuarioAtualizou,
                    .DataCadastro = Date.Now,
                    .DataAtualizacao = Date.Now,
                    .NumeroSerie = item.NumeroSerie
                    }
                    ' Each serial is inserted separately through the shared context, one call per
                    ' order row.
                    _contexto.Inserir(itemNfiLoc)
            End Sub)
    End Sub

    ''' <summary>
    ''' Column names and values are joined in dictionary order, and trailing spaces are trimmed from
    ''' names only. Values are written as they are, so callers must pass ready SQL literals, for
    ''' example from FormatarTexto. Example: {"CD_A ": 1, "NM": "'x'"} gives "INSERT INTO T (CD_A,
    ''' NM) VALUES (1, 'x')".
    ''' </summary>
    Private Function GerarScriptSqlInsercao(tabelaDestino As String, campos As Dictionary(Of String, Object)) As String
        Dim sqlInsert As String = "INSERT INTO {0} ({1}) VALUES ({2})"

        Return String.Format(sqlInsert, tabelaDestino, String.Join(", ", campos.Keys.Select(Function(key) key.TrimEnd())), String.Join(", ", campos.Values))
    End Function

    ''' <summary>
    ''' Invoice items are keyed by CD_LANCAMENTO; the shared routine does the lookup and update.
    ''' </summary>
    Private Sub AtualizarDadosClassificacaoTributariaNotasFaturamentoItem(codigoLancamento As String, codigoItem As Integer, codigoNaturezaCme As String)
        AtualizarDadosClassificacaoTributariaNotaItem("DBO.TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", codigoLancamento, codigoItem, codigoNaturezaCme)
    End Sub

    ''' <summary>
    ''' Same update for issued-note items, whose key column is CD_NOTA rather than CD_LANCAMENTO.
    ''' </summary>
    Private Sub AtualizarDadosClassificacaoTributariaNotasEmitidasItem(codigoLancamento As String, codigoItem As Integer, codigoNaturezaCme As String)
        AtualizarDadosClassificacaoTributariaNotaItem("DBO.TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA", codigoLancamento, codigoItem, codigoNaturezaCme)
    End Sub

    ''' <summary>
    ''' Resolves the CME nature code to a tax classification, then sets the CST and classification
    ''' code of one item. Table and key column come from the two wrappers above, not from the user.
    ''' </summary>
    Private Sub AtualizarDadosClassificacaoTributariaNotaItem(tabela As String, chaveTabela As String, codigoLancamento As String, codigoItem As Integer, codigoNaturezaCme As String)
        Dim classificacaoTributaria As ClassificacaoTributaria = Me.ObterClassificacaoTributaria(codigoNaturezaCme)

        ' A nature code that resolves to no classification leaves the item's existing IBS/CBS
        ' columns untouched.
        If classificacaoTributaria Is Nothing Then
            Exit Sub
        End If

        ' The four ? placeholders are bound by position, so the Parameters.Append calls below must
        ' stay in SET-then-WHERE order.
        Dim sqlUpdate As String = String.Format("UPDATE {0} ", tabela) &
            "  SET CD_CST_IBS_CBS = ?, " &
            "      CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = ? " &
            String.Format("WHERE {0} = ? AND CD_ITEM = ?", chaveTabela)

        Dim comando As New ADODB.Command
        comando.ActiveConnection = ConexaoBd.CnBanco
        comando.CommandText = sqlUpdate
        comando.CommandType = CommandTypeEnum.adCmdText
        comando.Parameters.Append(Me.CriarParametroTexto(comando, "CD_CST_IBS_CBS", classificacaoTributaria?.CodigoCstIbsCbs))
        comando.Parameters.Append(Me.CriarParametroTexto(comando, "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS", classificacaoTributaria?.CodigoClassificacaoTributaria))
        ' A Nothing lançamento is sent as an empty string, and the declared size is clamped to at
        ' least 1.
        comando.Parameters.Append(comando.CreateParameter("CHAVE", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, If(codigoLancamento, "").Length), If(codigoLancamento, "")))
        comando.Parameters.Append(comando.CreateParameter("CD_ITEM", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , codigoItem))
        comando.Execute()
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text is stored as DBNull. The size still follows the original
    ''' length with a minimum of 1, so "  " gives size 2 and a DBNull value.
    ''' </summary>
    Private Function CriarParametroTexto(comando As ADODB.Command, nome As String, valor As String) As ADODB.Parameter
        Dim valorParametro As Object = If(String.IsNullOrWhiteSpace(valor), CObj(DBNull.Value), CObj(valor))
        Return comando.CreateParameter(nome, DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, If(valor, "").Length), valorParametro)
    End Function

    ''' <summary>
    ''' Runs a query with a single ? bound to the lançamento and collects the first column of every
    ''' row as Double. Null values are skipped rather than counted as zero.
    ''' </summary>
    Private Function BuscarValoresParcelas(sql As String, lancamento As String) As List(Of Double)
        Dim valores As New List(Of Double)
        Dim comando As New ADODB.Command
        comando.ActiveConnection = ConexaoBd.CnBanco
        comando.CommandText = sql
        comando.CommandType = CommandTypeEnum.adCmdText
        comando.Parameters.Append(comando.CreateParameter("LANCAMENTO", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, If(lancamento, "").Length), If(lancamento, "")))

        Dim registros As ADODB.Recordset = comando.Execute()
        Try
            While Not registros.EOF
                Dim valor As Object = registros.Fields(0).Value
                If Not IsDBNull(valor) AndAlso valor IsNot Nothing Then
                    valores.Add(CDbl(valor))
                End If
                registros.MoveNext()
            End While
        Finally
            ' The recordset is closed even if CDbl fails on an unexpected value.
            registros.Close()
        End Try

        Return valores
    End Function

    ''' <summary>
    ''' Codes that convert to zero or less return Nothing without calling the classification
    ''' service.
    ''' </summary>
    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria
        If codigoNaturezaCme.ToInt() <= 0 Then
            Return Nothing
        End If

        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt())
    End Function

    ''' <summary>
    ''' Produces a SQL text literal with single quotes doubled; for example "D'Ávila" becomes
    ''' "'D''Ávila'". Blank input falls back to the quoted default, or to the word NULL when there
    ''' is no default.
    ''' </summary>
    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String

        If String.IsNullOrWhiteSpace(valorEntrada) Then
            ' In VB a String compared with Nothing treats Nothing as "". An empty default
            ' therefore also falls through to NULL.
            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", valorPadrao.Replace("'", "''"))
            End If

            Return "NULL"
        End If
        Return String.Format("'{0}'", valorEntrada.Replace("'", "''"))
    End Function

    ''' <summary>
    ''' Creates the export information header for an invoice, then its item rows. This happens only
    ''' when the invoice exists and has no export record yet.
    ''' </summary>
    Private Sub ObterInformacoesExportacao(codigoLancamento As Integer)
        Dim outrasNotas = _buscarOutrasNotasServico.BuscarOutrasNotas(lbl_Codigo.Text)
        Dim notasVendaInformacoexportacao = _buscarFaturamentoServico.BuscarInformacaoExportacao(codigoLancamento)
        Dim notaFiscal = _repositorioFaturamento.ObterNotaFiscal(codigoLancamento)

        If Not notaFiscal Is Nothing AndAlso notasVendaInformacoexportacao Is Nothing Then
            ' Holds the item code of the new header, which is later passed as the origin when the
            ' sales-note export items are inserted.
            Dim codigoOrigemItemExportacao As Integer = 1
            Dim itemInformacaoExportacao = New NotasVendaInformacoesExportacao With {
             .CodigoLancamento = codigoLancamento,
             .CodigoItem = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_EXPORTACAO", "CD_LANCAMENTO = " & codigoLancamento),
             .CodigoUsuario = Variaveis.Codigo_Usuario,
             .CodigoUsuarioAtualizou = Variaveis.Codigo_Usuario,
             .ValorMercadorias = notaFiscal.ValorMateriais,
             .DataCadastro = Date.Now,
             .DataAtualizacao = Date.Now,
             .NumeroChaveNfe = outrasNotas?.NumeroChaveNfe
             }

            codigoOrigemItemExportacao = itemInformacaoExportacao.CodigoItem

            Dim declaracao = _buscarOutrasNotasServico.ObterDeclaracaoImportacao(outrasNotas?.CodigoDeclaracaoImportacao, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            ' Without an import declaration, number, freight and insurance default to zero and the
            ' date to now.
            itemInformacaoExportacao.NumeroDeclaracao = If(declaracao IsNot Nothing, declaracao.NumeroDeclaracao, 0)
            itemInformacaoExportacao.DataDeclaracao = If(declaracao IsNot Nothing, declaracao.DataRegistro, Date.Now)
            itemInformacaoExportacao.ValorFrete = If(declaracao IsNot Nothing, declaracao.ValorFrete, 0D)
            itemInformacaoExportacao.ValorSeguro = If(declaracao IsNot Nothing, declaracao.ValorSeguro, 0D)

            _contexto.Inserir(itemInformacaoExportacao)

            ' The other-notes export items are read before InserirItensExportacaoOutrasNotas runs.
            Dim declaracoesItens = _buscarOutrasNotasServico.BuscarOutrasNotasItensExportacao(lbl_Codigo.Text)

            _buscarOutrasNotasServico.InserirItensExportacaoOutrasNotas(codigoLancamento, outrasNotas?.NumeroChaveNfe)

            If Not declaracoesItens Is Nothing Then

                ' Read after the other-notes export items were inserted, so the value reflects
                ' those rows.
                Dim codigoOrigemItens = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", "CD_LANCAMENTO = " & codigoLancamento)

                _buscarFaturamentoServico.InserirItensExportacaoNotasVenda(declaracoesItens, codigoLancamento, codigoOrigemItemExportacao, codigoOrigemItens)

            End If


        ElseIf Not notasVendaInformacoexportacao Is Nothing Then
            ' An existing export record is never overwritten; the user is only warned.
            MsgBox("Registro de informações de exportação já existe!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Else
            ' Reached when the invoice itself was not found.
            MsgBox($"Não foi possível criar informações de exportação.{vbNewLine}" &
                   "Declaração de Importação não existe!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>
    ''' Loads the order for the code and returns one of two intermediary codes: the payment
    ''' intermediary when intermediadorPagador is True, otherwise the intermediary entity. A missing
    ''' order or a non-positive code yields 0.
    ''' </summary>
    Private Function ObterCodigoIntermediador(codigoLancamento As String, Optional intermediadorPagador As Boolean = False) As String
        Try

            Dim notaFaturamento As Mivorio.Empresarial.Entities.Pedido = _repositorioFaturamento.ObterPedido(codigoLancamento)

            If intermediadorPagador Then
                If Not IsNothing(notaFaturamento) AndAlso notaFaturamento.CodigoIntermediadorPagamento > 0 Then
                    Return notaFaturamento.CodigoIntermediadorPagamento
                End If
            Else
                If Not IsNothing(notaFaturamento) AndAlso notaFaturamento.CodigoEntidadeIntermediador > 0 Then
                    Return notaFaturamento.CodigoEntidadeIntermediador
                End If
            End If

            Return 0

        Catch ex As Exception

            ' Errors are reported through Trata_Erros with the method name; no Return runs
            ' afterwards, so the function yields Nothing.
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Looks up the user who authorized the budget only when the code is numeric and tipo is 0. Any
    ''' other combination returns an empty string.
    ''' </summary>
    Private Function ObterUsuarioAutorizou(codigoOrcamento As String, tipo As Integer) As String
        Try
            If IsNumeric(codigoOrcamento) AndAlso tipo = 0 Then
                Dim repositorio = New FaturamentoRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

                Dim usuarioAutorizou = repositorio.ObterCodigoUsuarioAutorizouOrcamento(codigoOrcamento)

                Return usuarioAutorizou
            End If

            Return ""

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    Private Function ValidarCopiaPagamentos(lancamento As Mivorio.Empresarial.Entities.Faturamento.ILancamento)
        ' Both the payment form and the carteira must equal the values typed on the form; one
        ' difference is enough to return False.
        If Not lancamento.CodigoFormaPagamento = txt_FrPagto.Text OrElse Not lancamento.CodigoCarteira = txt_Carteira.Text Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' "PEDIDO" sums the order installments and any other action sums the invoice installments.
    ''' When there are no rows or only null values, the sum is 0.
    ''' </summary>
    Private Function SomarValorParcelas(lancamento As String, acao As String) As Double
        Dim somaParcelas As New List(Of Double)
        Dim valorTotal As Double
        If acao = "PEDIDO" Then
            somaParcelas = Me.BuscarValoresParcelas("SELECT VL_PARCELA FROM TBL_PEDIDOS_PARCELAS WITH (NOLOCK) WHERE (CD_PEDIDO = ?)", lancamento)
            valorTotal = somaParcelas.Sum(Function(x) x)
        Else
            somaParcelas = Me.BuscarValoresParcelas("SELECT VL_PARCELA FROM TBL_NOTAS_FATURAMENTO_PARCELAS WITH (NOLOCK) WHERE (CD_LANCAMENTO = ?)", lancamento)
            valorTotal = somaParcelas.Sum(Function(x) x)
        End If

        Return valorTotal
    End Function

    ''' <summary>
    ''' codigosLancamento is placed directly inside IN (...), so it must already be a
    ''' comma-separated list of codes. Rows are limited to the current user's temp import rows with
    ''' a nonzero quantity to bill.
    ''' </summary>
    Private Function RetornarSqlPesquisaOrdemServico(codigosLancamento As String) As String
        Dim [select] As New System.Text.StringBuilder(1482)

        [select].AppendLine("SELECT SERVICOS.CD_ORDEM AS CodigoLancamento,")
        [select].AppendLine("       ITENS.CD_ITEM AS Item,")
        [select].AppendLine("       SERVICOS.VL_DESCONTO AS ValorDesconto,")
        [select].AppendLine("       ITENS.CD_MATERIAL AS CodigoMaterial,")
        [select].AppendLine("       ITENS.VL_UNITARIO AS ValorUnitario,")
        [select].AppendLine("       ISNULL(item.VL_DESCONTO, ItemServico.VL_DESCONTO) AS ValorDesconto,")
        [select].AppendLine("       ITENS.VL_DESCONTO_RATEADO AS ValorDescontoRateado,")
        [select].AppendLine("       ITENS.VL_TOTAL AS ValorTotal,")
        [select].AppendLine("       0 AS ValorFrete,")
        [select].AppendLine("       0 AS ValorOutras,")
        [select].AppendLine("       ISNULL(item.NR_QUANTIDADE, ItemServico.NR_QUANTIDADE) AS Quantidade,")
        [select].AppendLine("       ITENS.NR_QUANTIDADE_FATURAR AS QuantidadeFaturar,")
        [select].AppendLine("       item.CD_ITEM AS CodigoItem,")
        [select].AppendLine("       ItemServico.CD_ITEM AS CodigoItemServico,")
        [select].AppendLine("       X_SERVICO AS servico")
        [select].AppendLine("FROM TBL_ORDEM_SERVICO SERVICOS WITH(NOLOCK)")
        [select].AppendLine("JOIN TMP_IMPORTAR_LANCAMENTOS ITENS WITH(NOLOCK) ON SERVICOS.CD_ORDEM = ITENS.CD_LANCAMENTO ")
        ' The product-item join only matches when X_SERVICO = 0 and the service join only when
        ' X_SERVICO = 1. The ISNULL columns then take whichever side matched.
        [select].AppendLine("LEFT  JOIN TBL_ORDEM_SERVICO_ITENS AS item WITH(NOLOCK) ON SERVICOS.CD_ORDEM = item.CD_ORDEM AND ")
        [select].AppendLine("                                                           ITENS.CD_ITEM_CADASTRO = item.CD_ITEM AND")
        [select].AppendLine("														   X_SERVICO = 0")
        [select].AppendLine("LEFT  JOIN TBL_ORDEM_SERVICO_SERVICOS AS ItemServico WITH(NOLOCK) ON SERVICOS.CD_ORDEM = ItemServico.CD_ORDEM AND ")
        [select].AppendLine("                                                                     ITENS.CD_ITEM_CADASTRO = ItemServico.CD_ITEM AND")
        [select].AppendLine("																 X_SERVICO = 1")
        [select].AppendLine($"WHERE SERVICOS.CD_ORDEM IN ({codigosLancamento})")
        [select].AppendLine($"  AND ITENS.CD_USUARIO = {Variaveis.Codigo_Usuario}")
        [select].AppendLine("  AND ITENS.NR_QUANTIDADE_FATURAR <> 0")
        [select].AppendLine("ORDER BY SERVICOS.CD_ORDEM ,ITENS.CD_ITEM ")

        Return [select].ToString()
    End Function

    ''' <summary>
    ''' Scales the header discount, freight and other values by the billed fraction
    ''' qtdeFaturar/qtdeTotal. Example: quantities 4 and 6 with 5 to bill give 0.5, so a freight of
    ''' 100 on the first item becomes 50. An empty list or zero total quantity changes nothing.
    ''' </summary>
    Private Sub RecalcularRateados(Itens As List(Of ItemLancamento), codigoLancamento As Integer)
        If Itens.Count = 0 Then Exit Sub
        Dim qtdeFaturar As Decimal = Itens.Sum(Function(x) x.QuantidadeFaturar)
        Dim qtdeTotal As Decimal = Itens.Sum(Function(x) x.Quantidade)

        If qtdeTotal = 0 Then Exit Sub

        Dim totalDesconto As Decimal = Itens.Sum(Function(x) x.ValorDescontoRateado + x.ValorDesconto)
        ' Freight and other values are read from the first item only, while the discount sums
        ' every item.
        Dim valorFrete As Decimal = (Itens(0).ValorFrete / qtdeTotal) * qtdeFaturar
        Dim valorOutras As Decimal = (Itens(0).ValorOutras / qtdeTotal) * qtdeFaturar
        Dim totalDescontoItens As Decimal = (totalDesconto / qtdeTotal) * qtdeFaturar

        ' Decimals are formatted with the current culture; replacing the comma with a dot turns
        ' 12,5 into 12.5 for SQL.
        CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET  VL_DESCONTO_ITENS = {Replace(totalDescontoItens, ",", ".")}, VL_FRETE = {Replace(valorFrete, ",", ".")}, VL_OUTRAS = {Replace(valorOutras, ",", ".")} WHERE CD_LANCAMENTO = {codigoLancamento}")
        Procedures.GravarMD5("CD_LANCAMENTO = " & codigoLancamento, "TBL_NOTAS_FATURAMENTO")
    End Sub

    ''' <summary>
    ''' Rebuilds every item with its values scaled by qtdeFaturar/qtdeTotal. It updates the items
    ''' through AtualizarItensRateadosNotaFaturamento, then writes the header totals and refreshes
    ''' the MD5. An empty list or zero total quantity exits before any write.
    ''' </summary>
    Private Sub RecalcularValoresRateado(Itens As List(Of ItemLancamento), codigoLancamento As Integer)


        If Itens.Count = 0 Then Exit Sub
        Dim qtdeFaturar As Decimal = Itens.Sum(Function(x) x.QuantidadeFaturar)
        Dim qtdeTotal As Decimal = Itens.Sum(Function(x) x.Quantidade)

        If qtdeTotal = 0 Then Exit Sub

        Dim listaNova = New List(Of ItemLancamento)

        Itens.ToList.ForEach(
            Sub(v)
                Dim servico As New ItemLancamento

                servico.CodigoLancamento = v.CodigoLancamento
                servico.Item = v.Item
                servico.ValorDesconto = (v.ValorDesconto / qtdeTotal) * qtdeFaturar
                servico.CodigoMaterial = v.CodigoMaterial
                servico.ValorUnitario = v.ValorUnitario
                servico.ValorDescontoRateado = (v.ValorDescontoRateado / qtdeTotal) * qtdeFaturar
                ' The prorated discount is added back before scaling. Example: total 90, rateado
                ' discount 10, ratio 5/10 gives (100 / 10) * 5 = 50.
                servico.ValorTotal = (((v.ValorTotal + v.ValorDescontoRateado) / qtdeTotal) * qtdeFaturar)
                servico.ValorFrete = (v.ValorFrete / qtdeTotal) * qtdeFaturar
                servico.ValorOutras = (v.ValorOutras / qtdeTotal) * qtdeFaturar
                ' Quantities are scaled by the same ratio, so with 5 of 10 billed an item of
                ' quantity 4 becomes 2.
                servico.Quantidade = (v.Quantidade / qtdeTotal) * qtdeFaturar
                servico.QuantidadeFaturar = (v.QuantidadeFaturar / qtdeTotal) * qtdeFaturar
                servico.CodigoItem = v.CodigoItem
                servico.CodigoItemServico = v.CodigoItemServico
                servico.servico = v.servico

                listaNova.Add(servico)
            End Sub)

        Dim totalDesconto As Decimal = listaNova.Sum(Function(x) x.ValorDescontoRateado + x.ValorDesconto)
        Dim totalDescontoItens As Decimal = listaNova.Sum(Function(x) x.ValorDescontoRateado)
        ' Only freight and other values are rounded, to two decimals with midpoints away from zero
        ' (0.125 becomes 0.13); the discount totals stay unrounded.
        Dim totalfrete As Decimal = Math.Round(listaNova.Sum(Function(x) x.ValorFrete), 2, MidpointRounding.AwayFromZero)
        Dim totaloutras As Decimal = Math.Round(listaNova.Sum(Function(x) x.ValorOutras), 2, MidpointRounding.AwayFromZero)

        ' Items are updated before the header, so the header totals match what was written to the
        ' items.
        AtualizarItensRateadosNotaFaturamento(totalDesconto, listaNova, codigoLancamento, totalDescontoItens)

        CnBanco.Execute(String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = {0}, VL_DESCONTO_ITENS = {1}, VL_FRETE = {2}, VL_OUTRAS = {3} WHERE CD_LANCAMENTO = {4}", Replace(totalDescontoItens, ",", "."), Replace(totalDesconto, ",", "."), Replace(totalfrete, ",", "."), Replace(totaloutras, ",", "."), codigoLancamento))

        Procedures.GravarMD5("CD_LANCAMENTO = " & codigoLancamento, "TBL_NOTAS_FATURAMENTO")

    End Sub
End Class
