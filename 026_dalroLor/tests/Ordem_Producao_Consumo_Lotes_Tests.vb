Imports dalroLor

''' <summary>
''' A production order's consumption row of a lot-controlled material, as the consumption screen (frm_Ordem_Producao_Consumo)
''' saves an edited row through InserirProdutosLote. Its repository opens connections of its own on the program's
''' connection entry, whose search path starts with the user's own schema: the test's tables are made in a schema named
''' after the test database's user ("enterprise"), with ISNULL, which PostgreSQL lacks.
''' </summary>
Public Class Ordem_Producao_Consumo_Lotes_Tests

    Private Const Tabelas As String =
        "CREATE FUNCTION ISNULL(v anycompatible, d anycompatible) RETURNS anycompatible LANGUAGE SQL AS 'SELECT COALESCE(v, d)'; " &
        "CREATE TABLE TBL_NOTAS_FATURAMENTO_CONFIGURACOES (CD_EMPRESA INT, CD_FILIAL INT, NR_BUSCAR_LOTE_AUTOMATICAMENTE INT); " &
        "INSERT INTO TBL_NOTAS_FATURAMENTO_CONFIGURACOES VALUES (1, 1, 1); " &
        "CREATE TABLE TBL_LOTES (CD_LOTE INT, DS_LOTE VARCHAR(20), DT_ENTRADA TIMESTAMP, DT_VENCIMENTO TIMESTAMP); " &
        "INSERT INTO TBL_LOTES VALUES (1, 'L1', '2024-01-01', '2025-01-01'), (2, 'L2', '2024-02-01', '2025-02-01'); " &
        "CREATE TABLE TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES (CD_MATERIAL INT, CD_LOTE INT, CD_EMPRESA INT, CD_FILIAL INT, NR_ENTRADA NUMERIC, NR_SAIDA NUMERIC); " &
        "INSERT INTO TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES VALUES (50, 1, 1, 1, 5, 0), (50, 2, 1, 1, 10, 0); " &
        "CREATE TABLE TBL_ORDEM_PRODUCAO_CONSUMO (CD_ID SERIAL, CD_ENTRADA INT, CD_ITEM INT, CD_ITEM_PRODUZIDO INT, CD_USUARIOAT INT, CD_USUARIO INT, " &
        "CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), DS_UNIDADE VARCHAR(6), NR_QUANTIDADE_APONTADA NUMERIC, VL_CUSTO_MEDIO NUMERIC, " &
        "VL_CUSTO_TOTAL_QUANTIDADE_APONTADA NUMERIC, CD_ITEM_SUBSTITUTO INT, CD_LOTE INT, DS_OBS VARCHAR(60), DT_ATUALIZACAO VARCHAR(40)); " &
        "INSERT INTO TBL_ORDEM_PRODUCAO_CONSUMO (CD_ENTRADA, CD_ITEM, CD_ITEM_PRODUZIDO, CD_MATERIAL, NR_QUANTIDADE_APONTADA, CD_LOTE) VALUES "

    ''' <summary>
    ''' Entry 7's rows of material 50 (Linhas_Lancadas, CD_ID from 1; lot 1 has 5 in stock, lot 2 has 10); the user edits
    ''' row 1 to Quantidade on lot 1. Gives what the entry has on each lot afterwards, as "lot:quantity".
    ''' </summary>
    Private Shared Function Editar_Linha_1(Linhas_Lancadas As String, Quantidade As Decimal) As String()
        Dim Por_Lote As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("enterprise", Tabelas & Linhas_Lancadas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Dim Linha As New Produto With {.CodigoLancamento = 7, .CodigoItemProduzido = 1, .CodigoMaterial = 50, .DescricaoMaterial = "FARINHA",
                                               .Unidade = "KG", .NumeroQuantidade = Quantidade, .CodigoLote = 1, .CodigoId = 1}
                Call New InserirProdutosLote(Linha).AtualizarProduto()
                Por_Lote = Tela_Teste.Linhas("SELECT CAST(CD_LOTE AS VARCHAR) || ':' || CAST(SUM(NR_QUANTIDADE_APONTADA) AS VARCHAR) FROM TBL_ORDEM_PRODUCAO_CONSUMO GROUP BY CD_LOTE ORDER BY CD_LOTE")
            End Sub)
        Assert.Empty(Mensagens)
        Return Por_Lote
    End Function

    ''' <summary>
    ''' Entry 7 posted 3 of material 50 on lot 1 (5 in stock; lot 2 has 10). The user edits that row to 8: the row keeps its
    ''' 3 on lot 1, and the other 5 go to new rows, 2 on lot 1 and 3 on lot 2.
    ''' </summary>
    <Fact>
    Public Sub Linha_editada_acima_do_seu_lote_mantem_sua_parte_e_o_resto_vai_a_novas_linhas()
        Assert.Equal({"1:5", "2:3"}, Editar_Linha_1("(7, 1, 1, 50, 3, 1)", 8))
    End Sub

    ''' <summary>
    ''' Entry 7 posted 2 and 2 of material 50 on lot 1 (5 in stock; lot 2 has 10), in two rows. The user edits the first
    ''' row to 4: lot 1 gets no more than its 5, and the rest goes to lot 2.
    ''' </summary>
    <Fact>
    Public Sub Linha_editada_nao_passa_do_que_as_outras_linhas_deixaram_no_lote()
        Assert.Equal({"1:5", "2:1"}, Editar_Linha_1("(7, 1, 1, 50, 2, 1), (7, 2, 1, 50, 2, 1)", 4))
    End Sub

End Class
