Imports dalroLor

''' <summary>
''' The access key written to a document's series row (Procedures.Atualiza_Chave_Lancamento_Serie), against a schema
''' of this test in the PostgreSQL test database. The routine writes on a connection of its own, opened from
''' CnBanco's string, which reads DBO.-qualified names as they stand: the schema is named dbo.
''' </summary>
Public Class Lancamentos_Serie_Tests

    ''' <summary>
    ''' Series 1, document 10 stands for company 1 with its key already given and for company 2 still without one:
    ''' the new key goes to company 2's row only; company 1 keeps its own.
    ''' </summary>
    <Fact>
    Public Sub Chave_vai_so_para_a_linha_sem_chave_da_serie_e_documento()
        Dim Chaves As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("dbo",
            "CREATE TABLE TBL_LANCAMENTOS_SERIE (CD_ID INT, CD_EMPRESA INT, CD_SERIE VARCHAR(5), NR_DOCUMENTO VARCHAR(10), " &
            "NR_CHAVE_NFE VARCHAR(44), CD_STATUS_NFE VARCHAR(5)); " &
            "INSERT INTO TBL_LANCAMENTOS_SERIE VALUES (1, 1, '1', '10', 'CHAVE-EMPRESA-1', '100'), (2, 2, '1', '10', NULL, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Procedures.Atualiza_Chave_Lancamento_Serie("1", "10", "CHAVE-EMPRESA-2", "100")
                Chaves = Tela_Teste.Linhas("SELECT CD_EMPRESA || ':' || NR_CHAVE_NFE || ':' || CD_STATUS_NFE FROM TBL_LANCAMENTOS_SERIE ORDER BY CD_ID")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"1:CHAVE-EMPRESA-1:100", "2:CHAVE-EMPRESA-2:100"}, Chaves)
    End Sub

End Class
