Imports dalroLor

''' <summary>
''' The discount helpers the sale screens share (Funcoes.Zerar_Desconto_Cabecalho_Item, the seller's discount permission
''' check), against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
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

    ''' <summary>
    ''' Seller 5 may give at most 5 % in cash and 3 % on credit, and order 7 carries 20 % that no one authorised; the
    ''' order screen's payment-method box is empty: the seller's discount permission check does not authorise it.
    ''' </summary>
    <Fact>
    Public Sub Sem_forma_de_pagamento_o_desconto_do_vendedor_nao_e_autorizado()
        Dim Autorizado As Boolean = True
        Tela_Teste.Na_Filial("desconto_vendedor",
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, PR_MAXIMO_DESCONTO_AVISTA NUMERIC(6,2), PR_MAXIMO_DESCONTO_APRAZO NUMERIC(6,2)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (5, 5, 3); " &
            "CREATE TABLE TBL_PEDIDOS (CD_PEDIDO INT, PR_DESCONTO NUMERIC(6,2), CD_USUARIO_AUTORIZOU_DESCONTO INT); " &
            "INSERT INTO TBL_PEDIDOS VALUES (7, 20, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub() Autorizado = Funcoes.Verifica_Permissao_Desconto_Vendedor("7", "", "5", "Pedido"))
        Assert.False(Autorizado)
    End Sub

End Class
