Imports jalneMex.Contabilizacao

''' <summary>
''' Postings of documents made in the test database. SP_CONTABIL_CONTABILIZAR belongs to the
''' program's SQL Server database, which is not in the repository; here a function of that name
''' writes one ledger row per call with the five values it is given, so the rows show what the
''' library handed to the database.
''' </summary>
Public Class ContabilizacaoTests
    Implements IDisposable

    Private Const Esquema As String = "teste_contabilizacao"
    Private ReadOnly Cn As ADODB.Connection

    Public Sub New()
        Cn = BancoTeste.Abrir(Esquema)
        Cn.Execute("CREATE TABLE TBL_FINANCEIRO_TITULOS_APAGAR (CD_LANCAMENTO INTEGER PRIMARY KEY, CD_FILIAL INTEGER)")
        Cn.Execute("CREATE TABLE TBL_CONTABIL_LANCAMENTOS_CTB (CD_ID SERIAL PRIMARY KEY, CD_LANCAMENTO INTEGER, CD_ORIGEM INTEGER, CD_FILIAL INTEGER, NR_PARCELA INTEGER, CD_ITEM_PARCELA INTEGER)")
        Cn.Execute("CREATE FUNCTION SP_CONTABIL_CONTABILIZAR(L INTEGER, O INTEGER, F INTEGER, P INTEGER, I INTEGER) RETURNS VOID LANGUAGE SQL AS " &
                   "'INSERT INTO TBL_CONTABIL_LANCAMENTOS_CTB (CD_LANCAMENTO, CD_ORIGEM, CD_FILIAL, NR_PARCELA, CD_ITEM_PARCELA) VALUES (L, O, F, P, I)'")
        Cn.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR VALUES (41, 3)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BancoTeste.Fechar(Cn, Esquema)
    End Sub

    Private Function Lancamentos() As String
        Dim Rs As ADODB.Recordset = Cn.Execute("SELECT CD_LANCAMENTO, CD_ORIGEM, CD_FILIAL, NR_PARCELA, CD_ITEM_PARCELA FROM TBL_CONTABIL_LANCAMENTOS_CTB ORDER BY CD_ID")
        Dim Linhas As New List(Of String)
        Do While Not Rs.EOF
            Linhas.Add(String.Join(",", Enumerable.Range(0, 5).Select(Function(i) CStr(Rs.Fields(i).Value))))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return String.Join(";", Linhas)
    End Function

    <Fact>
    Public Sub A_payable_is_posted_with_the_branch_of_its_document()
        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.TITULOS_PAGAR, 41).ProcessarLancamento()

        Assert.Equal("41,8,3,1,1", Lancamentos())
    End Sub

    <Fact>
    Public Sub An_instalment_names_the_settlement_and_header_options_post_the_header()
        ' Instalment 2, item 1 of the payable: its settlement (origin 5).
        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.ContasPagar, 41, 2, 1).ProcessarLancamento()
        ' A settlement origin with an instalment read from a row keeps its origin.
        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.C_APAGAR_BAIXAS, 41, CObj(3S), CObj(2)).ProcessarLancamento()
        ' The header form with the screens' options (recalculation: keep-manual flag).
        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.C_APAGAR_CABECALHO, 41, True, False).ProcessarLancamento()

        Assert.Equal("41,5,3,2,1;41,5,3,3,2;41,8,3,1,1", Lancamentos())
    End Sub

    <Fact>
    Public Sub A_document_that_is_not_there_posts_nothing()
        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.TITULOS_PAGAR, 99).ProcessarLancamento()

        Assert.Equal("", Lancamentos())
    End Sub

    <Fact>
    Public Sub Removing_takes_only_the_documents_postings_of_that_origin()
        Cn.Execute("INSERT INTO TBL_CONTABIL_LANCAMENTOS_CTB (CD_LANCAMENTO, CD_ORIGEM, CD_FILIAL, NR_PARCELA, CD_ITEM_PARCELA) VALUES (41, 201, 3, 1, 1), (41, 8, 3, 1, 1), (42, 201, 3, 1, 1)")

        Call New Contabilizacao.Contabilizacao(Cn, OrigemContabilizacao.OrdemProducao, 41, False, 7).ExluirLancamento()

        Assert.Equal("41,8,3,1,1;42,201,3,1,1", Lancamentos())
    End Sub

End Class
