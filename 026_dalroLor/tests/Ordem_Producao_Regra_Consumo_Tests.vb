Imports System.Reflection
Imports dalroLor

''' <summary>
''' The production order screen's consumption rule without a table (frm_Ordem_Producao), as its consumption update
''' calls it, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK)).
''' </summary>
Public Class Ordem_Producao_Regra_Consumo_Tests

    Private Const Esquema As String = "ordem_producao_regra_consumo_teste"

    ''' <summary>
    ''' Product 7 is 3 wide and its sheet's rule is "@NR_LARGURA_PRODUTO * 2"; no consumption table has items. The rule
    ''' gives 6 for a produced quantity of 1, not the quantity unchanged.
    ''' </summary>
    <Fact>
    Public Sub Regra_sem_tabela_e_calculada_com_os_itens_de_tabela_de_consumo_vazios()
        Dim Quantidade As Object = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema,
                    "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, NR_LARGURA NUMERIC, NR_ALTURA NUMERIC, NR_INDICE_CALCULO_QUANTIDADE_PESO NUMERIC, " &
                    "NR_COMPRIMENTO NUMERIC, NR_DENSIDADE NUMERIC, NR_ESPESSURA NUMERIC, NR_INDICE NUMERIC); " &
                    "INSERT INTO SEL_MATERIAIS VALUES (7, 3, 0, 0, 0, 0, 0, 0); " &
                    "CREATE TABLE TBL_MATERIAIS_TABELA_CONSUMO_ITENS (CD_TABELA INT, NR_QUANTIDADE NUMERIC, NR_ALTURA NUMERIC, NR_LARGURA NUMERIC)",
                    AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Dim Tela = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Ordem_Producao)), frm_Ordem_Producao)
                        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Tela, Nothing)
                        Quantidade = GetType(frm_Ordem_Producao).GetMethod("Get_Regra_Consumo_Sem_Tabela", BindingFlags.Instance Or BindingFlags.NonPublic).
                            Invoke(Tela, {"7", "@NR_LARGURA_PRODUTO * 2", "1"})
                    End Sub)
            End Sub)
        Assert.Equal(6D, CDec(Quantidade))
    End Sub

End Class
