Imports dalroLor

''' <summary>
''' The settlement's third-party titles (frmAcertoFinanceiroTitulosTerceiros): the client's debit account, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Acerto_Financeiro_Titulos_Terceiros_Tests

    ''' <summary>
    ''' Company 1 creates accounting accounts automatically, so client 5's debit account is looked up in the chart by
    ''' the client's document. The client's city has no foreign flag filled, so the lookup fails: the debit account
    ''' stays empty instead of taking the chart's first client account (11, of another entity).
    ''' </summary>
    <Fact>
    Public Sub Conta_de_debito_fica_vazia_quando_a_busca_do_cliente_falha()
        Dim Conta As String = Nothing
        Tela_Teste.Na_Filial("titulos_terceiros_conta",
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERA_CONTA_CTB_AUTOMATICA INT); INSERT INTO TBL_EMPRESAS VALUES (1, 1); " &
            "CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, X_ESTRANGEIRA INT); INSERT INTO TBL_ENDERECO_CIDADES VALUES (3, NULL); " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_CIDADE INT, NR_CPFCNPJ VARCHAR(20), NR_REGISTRO_INTERNACIONAL VARCHAR(20)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (5, 3, '11.111.111/0001-11', NULL); " &
            "CREATE TABLE TBL_CONTABIL_PLANO_CONTAS (CD_EMPRESA INT, CD_CONTA INT, DS_CONTA VARCHAR(60), X_ATRIBUTO INT, NR_CPFCNPJ VARCHAR(20)); " &
            "INSERT INTO TBL_CONTABIL_PLANO_CONTAS VALUES (1, 11, 'CLIENTE NOVE', 1, '22.222.222/0001-22')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmAcertoFinanceiroTitulosTerceiros)()
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Tela_Teste.Chamar(Tela, "CarregarContaDebitoCliente")
                    Conta = Achar(Of TextBox)(Tela, "txt_Conta_Debito").Text
                End Using
            End Sub)
        Assert.Equal("", Conta)
    End Sub

End Class
