' Builds the list of temporary DDA remittance records for the titles checked in a grid. For each
' row whose X_GEROU_DDA cell is True, the code refreshes temporary values from the grid and reads
' the matching TMP_FINANCEIRO_DDA_REMESSA row for the current user. It then validates the company
' bank and, unless the payment form is "11" or "35", the digitable line. Finally it replaces
' missing fields with "0". Any missing row or failed check throws, so the caller gets either every
' checked title or an exception, never a partial list. Queries are built by string interpolation,
' and numeric keys first pass through ValorNumericoSql.
Imports dalroLor.ServicosDda
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio
Imports AutoMapper
Imports Mivorio.Empresarial.DBO

Partial Public Module TemporariaDdaRemessaServico

    ''' <summary>
    ''' Walks the grid in row order, so the returned list follows the visual order of the checked
    ''' rows. An empty list comes back when no row is checked. Each checked row costs one SELECT
    ''' here plus up to two more through BuscarFormaPagamentoDDA.
    ''' </summary>
    Public Function ObterDadosTmpFinanceiroDdaRemessa(gridTitulos As DataGridView) As List(Of TmpFinanceiroDdaRemessa)
        ' One repository instance serves every lookup in the loop, while BuscarFormaPagamentoDDA
        ' creates its own for each call.
        Dim repositorioTemporariaDdaRemessa As New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim dadosTemporariaDdaRemessa As New List(Of TmpFinanceiroDdaRemessa)

        ' Nothing declares the type of row, so its Cells and Value accesses are late-bound and
        ' resolved at run time.
        For Each row In gridTitulos.Rows
            ' Only rows whose X_GEROU_DDA cell compares equal to True are processed, and every
            ' other row is skipped silently.
            If row.Cells("X_GEROU_DDA").value = True Then

                ' Receives the whole grid rather than the current row, and runs before the SELECT.
                ' With three checked rows it therefore runs three times.
                AtualizarValorAntesSelect(gridTitulos)

                Dim codigoLancamento = row.Cells("CD_LANCAMENTO").Value
                Dim numeroParcela = row.Cells("NR_PARCELA").Value

                ' Filters by the current user's Codigo_Usuario, X_GEROU_DDA = 1, the launch code
                ' and the installment number. Both grid values pass through ValorNumericoSql, so a
                ' cell holding 1234 is written as 1234 whatever the machine culture.
                Dim tmpFinanceiroDdaRemessa = repositorioTemporariaDdaRemessa.BuscarPorQuery(Of TmpFinanceiroDdaRemessa)($"SELECT * FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE (CD_USUARIO = {Codigo_Usuario}) AND X_GEROU_DDA = 1 AND CD_LANCAMENTO = {ValorNumericoSql(codigoLancamento)} AND NR_PARCELA = {ValorNumericoSql(numeroParcela)}")
                ' A missing row throws immediately, discarding the records already collected for
                ' earlier rows.
                If IsNothing(tmpFinanceiroDdaRemessa) Then
                    Throw New Exception("Não foram encontrados dados referentes aos registros selecionados!")
                End If

                ' Runs after the record has been read into memory. Anything it writes to the
                ' temporary table is therefore absent from tmpFinanceiroDdaRemessa for this row.
                AtualizarValoresTemporariosDdaSantander(gridTitulos)

                ' Receives the raw values from the query, before TratarDadosTemporaria runs, so a
                ' null bank number arrives as Nothing rather than "0".
                If Not ValidarNrBanco(tmpFinanceiroDdaRemessa.nrBancoEmpresa, tmpFinanceiroDdaRemessa.dsBancoEmpresa) Then
                    Throw New Exception("Não foi possível validar o banco!")
                End If

                ' Each comparison calls BuscarFormaPagamentoDDA again, so a payment form other
                ' than "11" costs two queries. Only forms "11" and "35" skip the digitable-line
                ' check.
                If BuscarFormaPagamentoDDA(codigoLancamento) <> "11" AndAlso
                   BuscarFormaPagamentoDDA(codigoLancamento) <> "35" Then
                    ' ValidarLinhaDigitavel receives no argument from this record, and a False
                    ' result aborts the whole list.
                    If Not ValidarLinhaDigitavel() Then
                        Throw New Exception("Não foi possível validar a linha digitável!")
                    End If
                End If

                ' Defaults are applied last, after every validation has passed, and the same
                ' instance is modified and then stored.
                tmpFinanceiroDdaRemessa = TratarDadosTemporaria(tmpFinanceiroDdaRemessa)
                dadosTemporariaDdaRemessa.Add(tmpFinanceiroDdaRemessa)

            End If
        Next

        Return dadosTemporariaDdaRemessa
    End Function

    ''' <summary>
    ''' Returns DS_FORMA_PAGAMENTO_DDA for one launch code. The filter uses Codigo_Empresa and
    ''' Codigo_Filial, not the user or the installment number that the main query uses, so any
    ''' installment's row for that launch can answer.
    ''' </summary>
    Public Function BuscarFormaPagamentoDDA(codigoLancamento As String) As String
        Dim repositorioTemporariaDdaRemessa As New Mivorio.Empresarial.Repositorio.RepositorioBase()

        ' The launch code goes through ValorNumericoSql, so a non-numeric code throws before any
        ' query is sent.
        Dim formaPagamento = repositorioTemporariaDdaRemessa.BuscarPorQuery(Of String)($"SELECT DS_FORMA_PAGAMENTO_DDA FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE CD_LANCAMENTO = {ValorNumericoSql(codigoLancamento)} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")
        Return formaPagamento
    End Function

    ''' <summary>
    ''' Turns a cell value into an invariant-culture numeric literal for SQL. An Integer 1234 gives
    ''' "1234", and the string "0042" gives "42". Nothing converts to 0 and gives "0", while DBNull
    ''' or a non-numeric string makes Convert.ToDecimal throw.
    ''' </summary>
    Private Function ValorNumericoSql(valor As Object) As String
        Return Convert.ToDecimal(valor, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Replaces every listed property that is Nothing with the string "0" and returns the same
    ''' object it received. Callers therefore never see Nothing in these fields. A value that is
    ''' already present, including an empty string, is kept as it is, except in dsFormaPagamentoDda.
    ''' </summary>
    Private Function TratarDadosTemporaria(tmpDdaRemessa As TmpFinanceiroDdaRemessa) As TmpFinanceiroDdaRemessa

        ' Identifier and code fields default to "0", so a missing code cannot be told apart from a
        ' real code of zero.
        tmpDdaRemessa.cdBacenEmpresa = If(Not IsNothing(tmpDdaRemessa.cdBacenEmpresa), tmpDdaRemessa.cdBacenEmpresa, "0")
        tmpDdaRemessa.cdBacenFornecedor = If(Not IsNothing(tmpDdaRemessa.cdBacenFornecedor), tmpDdaRemessa.cdBacenFornecedor, "0")
        tmpDdaRemessa.cdCarteira = If(Not IsNothing(tmpDdaRemessa.cdCarteira), tmpDdaRemessa.cdCarteira, "0")
        tmpDdaRemessa.cdCidade = If(Not IsNothing(tmpDdaRemessa.cdCidade), tmpDdaRemessa.cdCidade, "0")
        tmpDdaRemessa.cdContaCorrente = If(Not IsNothing(tmpDdaRemessa.cdContaCorrente), tmpDdaRemessa.cdContaCorrente, "0")
        tmpDdaRemessa.cdContaCorrenteDda = If(Not IsNothing(tmpDdaRemessa.cdContaCorrenteDda), tmpDdaRemessa.cdContaCorrenteDda, "0")
        tmpDdaRemessa.cdContaFornecedor = If(Not IsNothing(tmpDdaRemessa.cdContaFornecedor), tmpDdaRemessa.cdContaFornecedor, "0")
        tmpDdaRemessa.cdEmpresa = If(Not IsNothing(tmpDdaRemessa.cdEmpresa), tmpDdaRemessa.cdEmpresa, "0")
        tmpDdaRemessa.cdFilial = If(Not IsNothing(tmpDdaRemessa.cdFilial), tmpDdaRemessa.cdFilial, "0")
        tmpDdaRemessa.cdFornecedor = If(Not IsNothing(tmpDdaRemessa.cdFornecedor), tmpDdaRemessa.cdFornecedor, "0")
        tmpDdaRemessa.cdHistorico = If(Not IsNothing(tmpDdaRemessa.cdHistorico), tmpDdaRemessa.cdHistorico, "0")
        tmpDdaRemessa.cdId = If(Not IsNothing(tmpDdaRemessa.cdId), tmpDdaRemessa.cdId, "0")
        tmpDdaRemessa.cdIdContaAnaliseCreditoDda = If(Not IsNothing(tmpDdaRemessa.cdIdContaAnaliseCreditoDda), tmpDdaRemessa.cdIdContaAnaliseCreditoDda, "0")
        tmpDdaRemessa.cdLancamento = If(Not IsNothing(tmpDdaRemessa.cdLancamento), tmpDdaRemessa.cdLancamento, "0")
        tmpDdaRemessa.cdMoeda = If(Not IsNothing(tmpDdaRemessa.cdMoeda), tmpDdaRemessa.cdMoeda, "0")
        tmpDdaRemessa.cdUsuario = If(Not IsNothing(tmpDdaRemessa.cdUsuario), tmpDdaRemessa.cdUsuario, "0")
        tmpDdaRemessa.dsAbreviacao = If(Not IsNothing(tmpDdaRemessa.dsAbreviacao), tmpDdaRemessa.dsAbreviacao, "0")
        tmpDdaRemessa.dsBairroEmpresa = If(Not IsNothing(tmpDdaRemessa.dsBairroEmpresa), tmpDdaRemessa.dsBairroEmpresa, "0")
        tmpDdaRemessa.dsBairroFornecedor = If(Not IsNothing(tmpDdaRemessa.dsBairroFornecedor), tmpDdaRemessa.dsBairroFornecedor, "0")
        tmpDdaRemessa.dsBancoEmpresa = If(Not IsNothing(tmpDdaRemessa.dsBancoEmpresa), tmpDdaRemessa.dsBancoEmpresa, "0")
        tmpDdaRemessa.dsBancoFornecedor = If(Not IsNothing(tmpDdaRemessa.dsBancoFornecedor), tmpDdaRemessa.dsBancoFornecedor, "0")
        tmpDdaRemessa.dsCaixapostalEmpresa = If(Not IsNothing(tmpDdaRemessa.dsCaixapostalEmpresa), tmpDdaRemessa.dsCaixapostalEmpresa, "0")
        tmpDdaRemessa.dsCarteira = If(Not IsNothing(tmpDdaRemessa.dsCarteira), tmpDdaRemessa.dsCarteira, "0")
        tmpDdaRemessa.dsCidadeEmpresa = If(Not IsNothing(tmpDdaRemessa.dsCidadeEmpresa), tmpDdaRemessa.dsCidadeEmpresa, "0")
        tmpDdaRemessa.dsCidadeFornecedor = If(Not IsNothing(tmpDdaRemessa.dsCidadeFornecedor), tmpDdaRemessa.dsCidadeFornecedor, "0")
        tmpDdaRemessa.dsCodigoBarra = If(Not IsNothing(tmpDdaRemessa.dsCodigoBarra), tmpDdaRemessa.dsCodigoBarra, "0")
        tmpDdaRemessa.dsComplementoEmpresa = If(Not IsNothing(tmpDdaRemessa.dsComplementoEmpresa), tmpDdaRemessa.dsComplementoEmpresa, "0")
        tmpDdaRemessa.dsComplementoFornecedor = If(Not IsNothing(tmpDdaRemessa.dsComplementoFornecedor), tmpDdaRemessa.dsComplementoFornecedor, "0")
        tmpDdaRemessa.dsContaCorrenteEmpresa = If(Not IsNothing(tmpDdaRemessa.dsContaCorrenteEmpresa), tmpDdaRemessa.dsContaCorrenteEmpresa, "0")
        tmpDdaRemessa.dsEnderecoEmpresa = If(Not IsNothing(tmpDdaRemessa.dsEnderecoEmpresa), tmpDdaRemessa.dsEnderecoEmpresa, "0")
        tmpDdaRemessa.dsEnderecoFornecedor = If(Not IsNothing(tmpDdaRemessa.dsEnderecoFornecedor), tmpDdaRemessa.dsEnderecoFornecedor, "0")
        tmpDdaRemessa.dsFilial = If(Not IsNothing(tmpDdaRemessa.dsFilial), tmpDdaRemessa.dsFilial, "0")
        ' This is the only field where an empty string is also replaced. A blank payment form
        ' becomes "0" here, while other blank text fields stay blank.
        tmpDdaRemessa.dsFormaPagamentoDda = If(Not IsNothing(tmpDdaRemessa.dsFormaPagamentoDda) AndAlso tmpDdaRemessa.dsFormaPagamentoDda <> "", tmpDdaRemessa.dsFormaPagamentoDda, "0")
        tmpDdaRemessa.dsFornecedor = If(Not IsNothing(tmpDdaRemessa.dsFornecedor), tmpDdaRemessa.dsFornecedor, "0")
        tmpDdaRemessa.dsLinhaDigitavel = If(Not IsNothing(tmpDdaRemessa.dsLinhaDigitavel), tmpDdaRemessa.dsLinhaDigitavel, "0")
        tmpDdaRemessa.dsNomeEmpresa = If(Not IsNothing(tmpDdaRemessa.dsNomeEmpresa), tmpDdaRemessa.dsNomeEmpresa, "0")
        tmpDdaRemessa.dsTextoBoleto = If(Not IsNothing(tmpDdaRemessa.dsTextoBoleto), tmpDdaRemessa.dsTextoBoleto, "0")
        tmpDdaRemessa.dsUfEmpresa = If(Not IsNothing(tmpDdaRemessa.dsUfEmpresa), tmpDdaRemessa.dsUfEmpresa, "0")
        tmpDdaRemessa.dsUfFornecedor = If(Not IsNothing(tmpDdaRemessa.dsUfFornecedor), tmpDdaRemessa.dsUfFornecedor, "0")
        ' Date fields get the same "0" default as text fields, so a missing date reaches the
        ' caller as "0", not as Nothing.
        tmpDdaRemessa.dtEmissao = If(Not IsNothing(tmpDdaRemessa.dtEmissao), tmpDdaRemessa.dtEmissao, "0")
        tmpDdaRemessa.dtGeracaoRemessa = If(Not IsNothing(tmpDdaRemessa.dtGeracaoRemessa), tmpDdaRemessa.dtGeracaoRemessa, "0")
        tmpDdaRemessa.dtGerouDda = If(Not IsNothing(tmpDdaRemessa.dtGerouDda), tmpDdaRemessa.dtGerouDda, "0")
        tmpDdaRemessa.dtLancamento = If(Not IsNothing(tmpDdaRemessa.dtLancamento), tmpDdaRemessa.dtLancamento, "0")
        tmpDdaRemessa.dtVencimento = If(Not IsNothing(tmpDdaRemessa.dtVencimento), tmpDdaRemessa.dtVencimento, "0")
        tmpDdaRemessa.emailFornecedor = If(Not IsNothing(tmpDdaRemessa.emailFornecedor), tmpDdaRemessa.emailFornecedor, "0")
        tmpDdaRemessa.nrAgenciaDvEmpresa = If(Not IsNothing(tmpDdaRemessa.nrAgenciaDvEmpresa), tmpDdaRemessa.nrAgenciaDvEmpresa, "0")
        tmpDdaRemessa.nrAgenciaEmpresa = If(Not IsNothing(tmpDdaRemessa.nrAgenciaEmpresa), tmpDdaRemessa.nrAgenciaEmpresa, "0")
        tmpDdaRemessa.nrAgenciaFornecedor = If(Not IsNothing(tmpDdaRemessa.nrAgenciaFornecedor), tmpDdaRemessa.nrAgenciaFornecedor, "0")
        tmpDdaRemessa.nrBancoDvEmpresa = If(Not IsNothing(tmpDdaRemessa.nrBancoDvEmpresa), tmpDdaRemessa.nrBancoDvEmpresa, "0")
        tmpDdaRemessa.nrBancoDvFornecedor = If(Not IsNothing(tmpDdaRemessa.nrBancoDvFornecedor), tmpDdaRemessa.nrBancoDvFornecedor, "0")
        tmpDdaRemessa.nrBancoEmpresa = If(Not IsNothing(tmpDdaRemessa.nrBancoEmpresa), tmpDdaRemessa.nrBancoEmpresa, "0")
        tmpDdaRemessa.nrBancoFornecedor = If(Not IsNothing(tmpDdaRemessa.nrBancoFornecedor), tmpDdaRemessa.nrBancoFornecedor, "0")
        tmpDdaRemessa.nrCaixapostalFornecedor = If(Not IsNothing(tmpDdaRemessa.nrCaixapostalFornecedor), tmpDdaRemessa.nrCaixapostalFornecedor, "0")
        tmpDdaRemessa.nrCepEmpresa = If(Not IsNothing(tmpDdaRemessa.nrCepEmpresa), tmpDdaRemessa.nrCepEmpresa, "0")
        tmpDdaRemessa.nrCepFornecedor = If(Not IsNothing(tmpDdaRemessa.nrCepFornecedor), tmpDdaRemessa.nrCepFornecedor, "0")
        tmpDdaRemessa.nrContacorrenteDvEmpresa = If(Not IsNothing(tmpDdaRemessa.nrContacorrenteDvEmpresa), tmpDdaRemessa.nrContacorrenteDvEmpresa, "0")
        tmpDdaRemessa.nrContacorrenteEmpresa = If(Not IsNothing(tmpDdaRemessa.nrContacorrenteEmpresa), tmpDdaRemessa.nrContacorrenteEmpresa, "0")
        tmpDdaRemessa.nrContaFornecedor = If(Not IsNothing(tmpDdaRemessa.nrContaFornecedor), tmpDdaRemessa.nrContaFornecedor, "0")
        tmpDdaRemessa.nrConvenioDda = If(Not IsNothing(tmpDdaRemessa.nrConvenioDda), tmpDdaRemessa.nrConvenioDda, "0")
        tmpDdaRemessa.nrCpfcnpjEmpresa = If(Not IsNothing(tmpDdaRemessa.nrCpfcnpjEmpresa), tmpDdaRemessa.nrCpfcnpjEmpresa, "0")
        tmpDdaRemessa.nrCpfcnpjFornecedor = If(Not IsNothing(tmpDdaRemessa.nrCpfcnpjFornecedor), tmpDdaRemessa.nrCpfcnpjFornecedor, "0")
        tmpDdaRemessa.nrDocumento = If(Not IsNothing(tmpDdaRemessa.nrDocumento), tmpDdaRemessa.nrDocumento, "0")
        tmpDdaRemessa.nrDv = If(Not IsNothing(tmpDdaRemessa.nrDv), tmpDdaRemessa.nrDv, "0")
        tmpDdaRemessa.nrModalidadePagamento = If(Not IsNothing(tmpDdaRemessa.nrModalidadePagamento), tmpDdaRemessa.nrModalidadePagamento, "0")
        tmpDdaRemessa.nrNumeroEmpresa = If(Not IsNothing(tmpDdaRemessa.nrNumeroEmpresa), tmpDdaRemessa.nrNumeroEmpresa, "0")
        tmpDdaRemessa.nrNumeroFornecedor = If(Not IsNothing(tmpDdaRemessa.nrNumeroFornecedor), tmpDdaRemessa.nrNumeroFornecedor, "0")
        tmpDdaRemessa.nrParcela = If(Not IsNothing(tmpDdaRemessa.nrParcela), tmpDdaRemessa.nrParcela, "0")
        tmpDdaRemessa.nrParcelas = If(Not IsNothing(tmpDdaRemessa.nrParcelas), tmpDdaRemessa.nrParcelas, "0")
        ' Monetary fields default to "0", so a missing discount, interest, fine or balance reads
        ' exactly like a zero amount.
        tmpDdaRemessa.vlDescontoCalculado = If(Not IsNothing(tmpDdaRemessa.vlDescontoCalculado), tmpDdaRemessa.vlDescontoCalculado, "0")
        tmpDdaRemessa.vlJurosCalculado = If(Not IsNothing(tmpDdaRemessa.vlJurosCalculado), tmpDdaRemessa.vlJurosCalculado, "0")
        tmpDdaRemessa.vlMultaCalculado = If(Not IsNothing(tmpDdaRemessa.vlMultaCalculado), tmpDdaRemessa.vlMultaCalculado, "0")
        tmpDdaRemessa.vlParcela = If(Not IsNothing(tmpDdaRemessa.vlParcela), tmpDdaRemessa.vlParcela, "0")
        tmpDdaRemessa.vlSaldo = If(Not IsNothing(tmpDdaRemessa.vlSaldo), tmpDdaRemessa.vlSaldo, "0")
        tmpDdaRemessa.vlTitulo = If(Not IsNothing(tmpDdaRemessa.vlTitulo), tmpDdaRemessa.vlTitulo, "0")
        ' Flag fields default to "0" when unset, the same value as an explicit off flag.
        tmpDdaRemessa.xContaDda = If(Not IsNothing(tmpDdaRemessa.xContaDda), tmpDdaRemessa.xContaDda, "0")
        tmpDdaRemessa.xContaPoupanca = If(Not IsNothing(tmpDdaRemessa.xContaPoupanca), tmpDdaRemessa.xContaPoupanca, "0")
        tmpDdaRemessa.xGeraDda = If(Not IsNothing(tmpDdaRemessa.xGeraDda), tmpDdaRemessa.xGeraDda, "0")
        tmpDdaRemessa.xGerouDda = If(Not IsNothing(tmpDdaRemessa.xGerouDda), tmpDdaRemessa.xGerouDda, "0")
        tmpDdaRemessa.xGerouParcelas = If(Not IsNothing(tmpDdaRemessa.xGerouParcelas), tmpDdaRemessa.xGerouParcelas, "0")
        tmpDdaRemessa.xUtilizaCcEntidade = If(Not IsNothing(tmpDdaRemessa.xUtilizaCcEntidade), tmpDdaRemessa.xUtilizaCcEntidade, "0")
        tmpDdaRemessa.xUtilizaDdaFornecedor = If(Not IsNothing(tmpDdaRemessa.xUtilizaDdaFornecedor), tmpDdaRemessa.xUtilizaDdaFornecedor, "0")
        ' numeroUltimaRemessaDDA follows the same rule: when it is missing, the returned record
        ' shows "0".
        tmpDdaRemessa.numeroUltimaRemessaDDA = If(Not IsNothing(tmpDdaRemessa.numeroUltimaRemessaDDA), tmpDdaRemessa.numeroUltimaRemessaDDA, "0")

        Return tmpDdaRemessa
    End Function

End Module
