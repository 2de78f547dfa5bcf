Imports System.Reflection
Imports dalroLor

''' <summary>
''' The serial numbers of a production order's consumption line (frm_Ordem_Producao_Consumo_Numero_Serie), against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Ordem_Producao_Consumo_Numero_Serie_Tests

    Private Const Esquema As String = "producao_1"

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Entry 5 has serials on consumption lines 1 and 2; line 1 keeps items 1 and 3 after item 2 was deleted. Renumbering
    ''' line 1 makes its items 1 and 2, and line 2 keeps its items 1, 2 and 3.
    ''' </summary>
    <Fact>
    Public Sub Renumerar_as_series_de_uma_linha_nao_muda_as_de_outra_linha()
        Dim Series As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial(Esquema,
            "CREATE TABLE TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE (CD_ENTRADA INT, CD_ITEM_NF INT, CD_ITEM INT, DS_NR_SERIE VARCHAR(20)); " &
            "INSERT INTO TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE VALUES (5, 1, 1, 'A'), (5, 1, 3, 'C'), (5, 2, 1, 'X'), (5, 2, 2, 'Y'), (5, 2, 3, 'Z')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Consumo = Tela_Teste.Desenhada(Of frm_Ordem_Producao_Consumo)(), Tela = Tela_Teste.Desenhada(Of frm_Ordem_Producao_Consumo_Numero_Serie)()
                    Dim Forms = Tela_Teste.Formularios()
                    Forms.GetType().GetField("m_frm_Ordem_Producao_Consumo", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Consumo)
                    Achar(Of TextBox)(Consumo, "ed_Item").Text = "1"
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "5"
                    Chamar(Tela, "Atualiza_Item")
                End Using
                Series = Tela_Teste.Linhas("SELECT DS_NR_SERIE || ' ' || CD_ITEM_NF || '.' || CD_ITEM FROM TBL_ORDEM_PRODUCAO_CONSUMO_NUMEROS_SERIE ORDER BY DS_NR_SERIE")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"A 1.1", "C 1.2", "X 2.1", "Y 2.2", "Z 2.3"}, Series)
    End Sub

End Class
