Imports dalroLor

''' <summary>
''' The unit price an entry takes from its price table (Funcoes.Get_Tabela_Preco_Cabecalho_Lcto), as the invoice
''' item screens look it up, from a schema of this test. The program writes SQL Server's dialect; the test
''' connection drops the NOLOCK hint and dbo.
''' </summary>
Public Class Funcoes_Tabela_Preco_Tests

    ''' <summary>
    ''' The user enters material 10 (registered price 50) on an entry with price table 3 and payment form 2 but no
    ''' wallet; the table has 45 for that payment form with no wallet: the entry takes 45 and reports no error.
    ''' </summary>
    <Fact>
    Public Sub Forma_de_pagamento_sem_carteira_usa_o_preco_da_tabela()
        Dim Preco As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("tabela_preco",
            "CREATE TABLE SEL_TABELA_PRECOS_ITENS (CD_TABELA_PRECO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_MATERIAL INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, CD_MOEDA INT, VL_UNITARIO NUMERIC(15,2)); " &
            "INSERT INTO SEL_TABELA_PRECOS_ITENS VALUES (3, 1, 1, 10, 2, NULL, NULL, 45)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Preco = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto("10", "50", "3", "2", "05/03/2024")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(45.0, CDbl(Preco))
    End Sub

End Class
