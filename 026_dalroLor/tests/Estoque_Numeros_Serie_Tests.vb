Imports dalroLor

''' <summary>
''' The user's serial-number list as every serial screen rebuilds it (Procedures.Gera_Dados_Numeros_Series), against a
''' schema of this test in the PostgreSQL test database.
''' </summary>
Public Class Estoque_Numeros_Serie_Tests

    ''' <summary>
    ''' Serials S1 and S2 of material 7 came in by purchase on 01/03/2026 and left by requisitions on 05/03/2026; S1 was
    ''' then brought back by a return requisition on 06/03/2026. The rebuilt list marks S2 only as gone: S1 is in stock.
    ''' </summary>
    <Fact>
    Public Sub Serie_devolvida_por_requisicao_volta_ao_estoque()
        Dim Saidas As String() = Nothing
        Dim Colunas = "CD_ENTRADA INT, CD_NOTA INT, CD_LANCAMENTO INT, CD_REQUISICAO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_MATERIAL INT, " &
                      "DS_NR_SERIE VARCHAR(20), DS_OBS VARCHAR(20), DT_ATUALIZACAO TIMESTAMP, X_ENTRADA INT"
        Tela_Teste.Na_Filial("series_devolvidas",
            "CREATE TABLE SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA (" & Colunas & "); " &
            String.Concat({"NOTAS_EMITIDAS", "NOTAS_EMITIDAS_SAIDAS", "NOTAS_FATURAMENTO", "REQUISICAO", "ORDEM_PRODUCAO",
                           "ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "ORDEM_SERVICO"}.
                Select(Function(v) "CREATE TABLE SEL_CONSULTA_ESTOQUE_SERIES_" & v & " (LIKE SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA); ")) &
            "CREATE TABLE TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_USUARIO INT, DS_ORIGEM VARCHAR(10), " &
            "CD_MATERIAL INT, DS_NR_SERIE VARCHAR(20), DS_OBS VARCHAR(20), DT_ATUALIZACAO TIMESTAMP, X_SAIU INT DEFAULT 0); " &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_NR_SERIE, DT_ATUALIZACAO) VALUES " &
            "(10, 1, 1, 7, 'S1', '2026-03-01 10:00'), (10, 1, 1, 7, 'S2', '2026-03-01 10:00'); " &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO (CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_NR_SERIE, DT_ATUALIZACAO, X_ENTRADA) VALUES " &
            "(20, 1, 1, 7, 'S1', '2026-03-05 10:00', 0), (21, 1, 1, 7, 'S2', '2026-03-05 10:00', 0), (22, 1, 1, 7, 'S1', '2026-03-06 10:00', 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Procedures.Gera_Dados_Numeros_Series()
                Saidas = Tela_Teste.Linhas("SELECT DS_NR_SERIE FROM TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = 1 AND DS_ORIGEM = 'NFE' AND X_SAIU = 1 ORDER BY 1")
            End Sub)
        Assert.Equal({"S2"}, Saidas)
    End Sub

End Class
