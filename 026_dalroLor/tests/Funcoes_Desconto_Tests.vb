Imports dalroLor

''' <summary>
''' The discount helpers the sale screens share (Funcoes.Zerar_Desconto_Cabecalho_Item), against a schema of this test in
''' the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Funcoes_Desconto_Tests

    ''' <summary>
    ''' With "zero the item discount" set, the user gives a header discount to service order 7, whose two items have a
    ''' discount of their own: after the warning both items' discounts are zeroed.
    ''' </summary>
    <Fact>
    Public Sub Desconto_no_cabecalho_da_ordem_de_servico_zera_o_desconto_de_todos_os_itens()
        Dim Restantes As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("zerar_desconto",
            "CREATE TABLE TBL_ORDEM_SERVICO_ITENS (CD_ID INT, CD_ORDEM INT, CD_ITEM INT, PR_DESCONTO NUMERIC(10,2), VL_DESCONTO NUMERIC(10,2)); " &
            "INSERT INTO TBL_ORDEM_SERVICO_ITENS VALUES (11, 7, 1, 5, 1.5), (12, 7, 2, 10, 3)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.X_Zerar_Desconto_Item = True
                Try
                    Funcoes.Zerar_Desconto_Cabecalho_Item("5", "5", "7", 4)
                Finally
                    Variaveis.X_Zerar_Desconto_Item = False
                End Try
                Restantes = Tela_Teste.Linhas("SELECT CD_ID FROM TBL_ORDEM_SERVICO_ITENS WHERE PR_DESCONTO <> 0 OR VL_DESCONTO <> 0")
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("O Desconto do Detalhamento de Itens será Estornado"))
        Assert.Empty(Restantes)
    End Sub

End Class
