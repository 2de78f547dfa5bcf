' Checks the ledger batch, the posting sides, the origin lookup, the account plan helpers and the
' error wrapping of the accounting integration through their public members. Each test builds its
' objects directly, with no database, and asserts on totals, lists and thrown exceptions.
Imports calviFen.IntegracaoContabil
Imports calviFen.IntegracaoContabil.Contabilidade
Imports calviFen.IntegracaoContabil.Contabilidade.Interface
Imports Xunit

Public Class IntegracaoContabilTests

    ''' <summary>
    ''' Builds any posting subtype with only its amount set; the New constraint lets one helper
    ''' serve the doubled, credit and debit kinds.
    ''' </summary>
    Private Shared Function Lancamento(Of T As {LancamentoCtbQE, New})(valor As Decimal) As T
        Dim l As New T
        l.Vl_Lancamento = valor
        Return l
    End Function

    <Fact>
    Public Sub Lote_SeparaPorTipo_ESomaTotaisEDiferenca()
        ' A doubled posting counts on both sides: credits are 100 + 30 = 130, debits are 100 + 20
        ' = 120, and the difference is credits minus debits, 10.
        Dim lote As New LctoCtbQE
        lote.AdicionarLancamento(Lancamento(Of DobradoCtbQE)(100D))
        lote.AdicionarLancamento(Lancamento(Of CreditoCtbQE)(30D))
        lote.AdicionarLancamento(Lancamento(Of DebitoCtbQE)(20D))

        Assert.Single(lote.Dobrados)
        Assert.Single(lote.Creditos)
        Assert.Single(lote.Debitos)
        Assert.Equal(130D, lote.TotalCreditos)
        Assert.Equal(120D, lote.TotalDebitos)
        Assert.Equal(10D, lote.TotalDiferenca)
    End Sub

    <Fact>
    Public Sub Lote_RecusaLancamentoSemTipo_ERemoveSoDaSuaLista()
        Dim lote As New LctoCtbQE
        ' A plain LancamentoCtbQE has no side, so adding it throws, and the message names its
        ' Cd_Lancamento.
        Dim ex = Assert.Throws(Of Exception)(Sub() lote.AdicionarLancamento(New LancamentoCtbQE With {.Cd_Lancamento = 77}))
        Assert.Contains("Falha ao validar o Lançamento: 77.", ex.Message)

        Dim credito = Lancamento(Of CreditoCtbQE)(5D)
        lote.AdicionarLancamento(credito)
        Dim debito = Lancamento(Of DebitoCtbQE)(5D)
        lote.AdicionarLancamento(debito)
        ' Removing the credit leaves only the debit of 5, so the difference turns negative: 0 − 5
        ' = −5.
        lote.RemoverLancamento(credito)
        Assert.Empty(lote.Creditos)
        Assert.Equal(-5D, lote.TotalDiferenca)

        lote.RemoverTodosLancamentos(New List(Of ILancamentoCtbQE) From {debito})
        Assert.Empty(lote.Debitos)
        ' An empty list to remove is refused with an exception, not ignored.
        Assert.Throws(Of Exception)(Sub() lote.RemoverTodosLancamentos(New List(Of ILancamentoCtbQE)))
    End Sub

    <Fact>
    Public Sub Lote_RemoverTodos_TiraCadaLancamentoDaSuaLista()
        Dim lote As New LctoCtbQE
        Dim dobrado = Lancamento(Of DobradoCtbQE)(100D)
        Dim credito = Lancamento(Of CreditoCtbQE)(30D)
        lote.AdicionarLancamento(dobrado)
        lote.AdicionarLancamento(credito)
        lote.AdicionarLancamento(Lancamento(Of CreditoCtbQE)(7D))

        ' Each posting in the list leaves only the list of its own kind, and the untouched credit
        ' of 7 becomes the whole credit total.
        lote.RemoverTodosLancamentos(New List(Of ILancamentoCtbQE) From {dobrado, credito})
        Assert.Empty(lote.Dobrados)
        Assert.Equal(7D, lote.TotalCreditos)
    End Sub

    <Fact>
    Public Sub LadosDoLancamento_GuardamSoSuaConta()
        ' Each side keeps only its own account, so setting the other side's account leaves that
        ' one Nothing.
        Dim credito As New CreditoCtbQE With {.Cd_Conta_Credito = "1.1", .Cd_Conta_Debito = "2.2"}
        Dim debito As New DebitoCtbQE With {.Cd_Conta_Credito = "1.1", .Cd_Conta_Debito = "2.2"}
        Assert.Equal("1.1", credito.Cd_Conta_Credito)
        Assert.Null(credito.Cd_Conta_Debito)
        Assert.Null(debito.Cd_Conta_Credito)
        Assert.Equal("2.2", debito.Cd_Conta_Debito)
    End Sub

    <Fact>
    Public Sub Origem_TemCodigoDescricaoEAbreviacao()
        Dim origem = OrigemLctoCtbQE.ObterOrigem(31)
        Assert.Equal(OrigemDoLancamento.OutrasNotasEntrada, origem.Origem)
        Assert.Equal("Outras Notas de Entradas", origem.Descricao)
        Assert.Equal("ONE", origem.Abreviacao)

        Assert.Equal("BCR", OrigemLctoCtbQE.ObterOrigem(9).Abreviacao)
        ' Origin 201 has a description but no abbreviation, and an unknown code such as 12345
        ' still yields an origin that carries that code.
        Dim semAbreviacao = OrigemLctoCtbQE.ObterOrigem(201)
        Assert.Equal("Ordem de Produção", semAbreviacao.Descricao)
        Assert.Equal("", semAbreviacao.Abreviacao)
        Assert.Equal(12345, OrigemLctoCtbQE.ObterOrigem(12345).Cd_Origem)
    End Sub

    <Fact>
    Public Sub Conta_AbreviaPelasIniciais_ENaturezaPelaEntidade()
        Dim conta As New PlanoEspecCtaCtbCliente
        ' Takes the upper-cased initial of each word, with runs of spaces, tabs and line feeds
        ' acting as one separator; blank text gives "".
        Assert.Equal("CGDE", conta.ObterAbriviacaoConta("caixa  geral" & vbTab & "da" & vbLf & "empresa"))
        Assert.Equal("", conta.ObterAbriviacaoConta("   "))
        Assert.Throws(Of Exception)(Function() conta.ObterAbriviacaoConta(Nothing))
        Assert.Equal(1, conta.NaturSaldo)
        Assert.Equal(-1, New PlanoEspecCtaCtbFornecedor().NaturImob)
    End Sub

    <Fact>
    Public Sub Erros_GuardamAExcecaoOriginal()
        ' Failures surface as a plain Exception whose InnerException keeps the original error
        ' type.
        Dim ex = Assert.Throws(Of Exception)(Function() New PlanoEspecCtaCtbCliente().ObterAbriviacaoConta(Nothing))
        Assert.IsType(Of NullReferenceException)(ex.InnerException)
        ex = Assert.Throws(Of Exception)(Function() New PlanoDeContasQE With {.X_Atributo = "x"}.TipoDeConta)
        Assert.IsType(Of InvalidCastException)(ex.InnerException)
    End Sub

End Class
