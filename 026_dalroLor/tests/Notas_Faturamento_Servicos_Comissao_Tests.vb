Imports System.Reflection
Imports dalroLor

''' <summary>
''' The commissions of a note's service item (frm_Notas_Faturamento_Servicos_Comissao), against a schema of this test
''' in the PostgreSQL test database.
''' </summary>
Public Class Notas_Faturamento_Servicos_Comissao_Tests

    ''' <summary>
    ''' Note 1 has commissions 1 and 3 on service item 1 (commission 2 was just deleted) and 1 and 2 on service item 2:
    ''' renumbering service item 1's commissions makes them 1 and 2 and leaves service item 2's as they were.
    ''' </summary>
    <Fact>
    Public Sub Excluir_comissao_renumera_so_o_item_de_servico_atual()
        Dim Itens As String() = Nothing
        Tela_Teste.Na_Filial("comissao_renumerar",
            "CREATE TABLE TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES (CD_LANCAMENTO INT, CD_ITEM_VENDA INT, CD_ITEM INT); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES VALUES (1, 1, 1), (1, 1, 3), (1, 2, 1), (1, 2, 2)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Notas_Faturamento_Servicos_Comissao)()
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "1"
                    Achar(Of Label)(Tela, "lab_NrItem_Venda").Text = "0000001"
                    GetType(frm_Notas_Faturamento_Servicos_Comissao).GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_ITEM_VENDA || ':' || CD_ITEM FROM TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES ORDER BY CD_ITEM_VENDA, CD_ITEM")
            End Sub)
        Assert.Equal({"1:1", "1:2", "2:1", "2:2"}, Itens)
    End Sub

End Class
