Imports dalroLor

''' <summary>
''' The stock check of each line (Funcoes.Verifica_Estoque_Material) as a batch validation runs it silently, under
''' control by warehouse, from a schema of this test: each shortage is kept in TMP_VALIDACAO_ESTOQUE for the user.
''' The program writes SQL Server's dialect; the test connection drops the NOLOCK hint and dbo.
''' </summary>
Public Class Funcoes_Estoque_Tests

    ''' <summary>
    ''' The user validates a batch with material 10 (5 asked, 2 in warehouse 7) and then material 20 (5 asked, 1 in
    ''' warehouse 7): both lines fail and the shortage list keeps both materials.
    ''' </summary>
    <Fact>
    Public Sub Falta_no_almoxarifado_mantem_as_faltas_anteriores()
        Dim Materiais As String() = Nothing
        Dim Controle = Variaveis.X_Controle_por_Almoxarifado
        Tela_Teste.Na_Filial("estoque_almoxarifado",
            "CREATE TABLE SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO (CD_ALMOXARIFADO INT, DS_ALMOXARIFADO VARCHAR(40), CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), " &
            "NR_ENTRADA NUMERIC(15,2), NR_SAIDA NUMERIC(15,2), CD_FILIAL INT, CD_EMPRESA INT); " &
            "INSERT INTO SEL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO VALUES (7, 'CENTRAL', 10, 'PARAFUSO', 2, 0, 1, 1), (7, 'CENTRAL', 20, 'PORCA', 1, 0, 1, 1); " &
            "CREATE TABLE SEL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_MATERIAL INT, CD_LOTE INT, CD_ALMOXARIFADO INT, NR_QUANTIDADE NUMERIC(15,2), " &
            "X_FINALIZACAO INT, X_PERDIDO INT, X_ORCAMENTO INT, CD_EMPRESA INT, CD_FILIAL INT); " &
            "CREATE TABLE TMP_VALIDACAO_ESTOQUE (CD_USUARIO INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), CD_LOTE INT, DS_LOTE VARCHAR(40), CD_ALMOXARIFADO INT, " &
            "DS_ALMOXARIFADO VARCHAR(40), NR_QUANTIDADE_DISPONIVEL NUMERIC(15,2), NR_QUANTIDADE_SOLICITADA NUMERIC(15,2), NR_QUANTIDADE_OUTROS_PEDIDOS NUMERIC(15,2), VL_DIFERENCA NUMERIC(15,2))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.X_Controle_por_Almoxarifado = 1
                Try
                    Assert.False(Funcoes.Verifica_Estoque_Material(0, 10, 1, "5", "", "7", False))
                    Assert.False(Funcoes.Verifica_Estoque_Material(0, 20, 1, "5", "", "7", False))
                    Materiais = Tela_Teste.Linhas("SELECT CAST(CD_MATERIAL AS VARCHAR) FROM TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = 1 ORDER BY CD_MATERIAL")
                Finally
                    Variaveis.X_Controle_por_Almoxarifado = Controle
                End Try
            End Sub)
        Assert.Equal({"10", "20"}, Materiais)
    End Sub

End Class
