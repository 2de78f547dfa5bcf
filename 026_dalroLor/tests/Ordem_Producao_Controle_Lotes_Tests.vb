Imports System.Reflection
Imports dalroLor

''' <summary>
''' The lot control of the production orders a sales order generates (frm_Ordem_Producao_Controle_Lotes), against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Ordem_Producao_Controle_Lotes_Tests

    Private Const Esquema As String = "producao_2"

    Private Shared Sub Definir(Tela As Form, Campo As String, Valor As Object)
        GetType(frm_Ordem_Producao_Controle_Lotes).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        GetType(frm_Ordem_Producao_Controle_Lotes).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Sales order 9 has 4 of product 10, whose sheet consumes material 20 by the rule "@NR_LARGURA_PRODUTO * 2";
    ''' material 20 is 3 wide. The products to consume get material 20 with 6 per unit, 24 in all, and the rule's text.
    ''' </summary>
    <Fact>
    Public Sub Linha_da_ficha_com_regra_entra_nos_produtos_a_consumir()
        Dim Consumir As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema,
            "CREATE TABLE SEL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_ITEM INT, CD_MATERIAL INT, NR_QUANTIDADE NUMERIC); " &
            "INSERT INTO SEL_PEDIDOS_ITENS VALUES (9, 1, 10, 4); " &
            "CREATE TABLE SEL_MATERIAIS_FICHA_TECNICA (CD_MATERIAL INT, CD_ITEM INT, CD_MATERIAL_FICHA_TECNICA INT, NR_QUANTIDADE NUMERIC, VL_CUSTO NUMERIC, " &
            "X_USADO_PRODUCAO INT, CD_TABELA INT, DS_REGRA_TABELA VARCHAR(60), CD_ALMOXARIFADO INT); " &
            "INSERT INTO SEL_MATERIAIS_FICHA_TECNICA VALUES (10, 1, 20, 1, 5, 1, NULL, '@NR_LARGURA_PRODUTO * 2', NULL); " &
            "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, NR_LARGURA NUMERIC, NR_ALTURA NUMERIC, NR_INDICE_CALCULO_QUANTIDADE_PESO NUMERIC, " &
            "NR_COMPRIMENTO NUMERIC, NR_DENSIDADE NUMERIC, NR_ESPESSURA NUMERIC, NR_INDICE NUMERIC); " &
            "INSERT INTO SEL_MATERIAIS VALUES (20, 3, 0, 0, 0, 0, 0, 0); " &
            "CREATE TABLE TMP_ORDEM_PRODUCAO_CONTROLE_LOTES (CD_USUARIO INT, CD_ITEM_PRODUZIDO INT, CD_MATERIAL_PRODUZIDO INT, CD_ITEM_CONSUMO INT, " &
            "CD_MATERIAL_CONSUMO INT, NR_QUANTIDADE NUMERIC, CD_LOTE INT, VL_CUSTO NUMERIC, X_USADO_PRODUCAO INT, CD_TABELA INT, DS_REGRA_TABELA VARCHAR(60), CD_ALMOXARIFADO INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Producao_Controle_Lotes)()
                    Definir(Tela, "NomeTabela", "SEL_PEDIDOS_ITENS")
                    Definir(Tela, "CampoCodigoLancamento", "CD_PEDIDO")
                    Definir(Tela, "CodigoLancamento", "9")
                    Chamar(Tela, "CarrecarTabelaProdutosConsumir")
                End Using
                Consumir = Tela_Teste.Linhas("SELECT CD_MATERIAL_CONSUMO || ' ' || CAST(NR_QUANTIDADE AS INT) || ' ' || DS_REGRA_TABELA FROM TMP_ORDEM_PRODUCAO_CONTROLE_LOTES")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"20 24 @NR_LARGURA_PRODUTO * 2"}, Consumir)
    End Sub

End Class
